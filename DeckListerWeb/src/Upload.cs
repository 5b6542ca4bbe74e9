/*
 * Uploads a local deck file to a fixed host and returns the reply as ASCII text, and downloads a
 * named deck into a local file.
 */
using System.Text;
using System.Net;

namespace DeckLister.Web
{
    public class Upload
    {
        private static WebClient Client = new WebClient();

        public static string Send(string FileName)
        {
            return System.Text.Encoding.ASCII.GetString(Client.UploadFile("http://www.deckhost.example/decklister/upload.aspx", FileName));
        }

        public static void Recieve(string DeckName, string LocalFileName)
        {
            // Escaping keeps a name with spaces or slashes inside one path segment.
            Client.DownloadFile("http://www.deckhost.example/decklister/decks/" + System.Uri.EscapeDataString(DeckName), LocalFileName);
        }
        
    }
}
