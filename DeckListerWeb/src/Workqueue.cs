/*
 * Looks up queued card names on one of two web sites, parses each result page into a
 * CollectionEntityBase, downloads the card's image and reports the card through events. A thread
 * started by the constructor takes one item at a time, sets m_Busy and starts an asynchronous page
 * download. AsynchStringComplete parses the page and starts the image download, and
 * AsynchDataComplete attaches the bytes and raises Work_Update. Failure paths raise Work_Update
 * with a null card and clear m_Busy, which the thread waits on before Work_Finished. The current
 * item, card, image key and site are fields shared with the WebClient callbacks, so only one item
 * is in flight.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Net;
using System.Threading;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

using DeckLister.Dal;


namespace DeckLister.Web
{
    public class Workqueue
    {
        /// <summary>
        /// Upper-case words separated by semicolons, with a semicolon at each end so every word
        /// sits between two of them.
        /// </summary>
        public const string DUALCARDNAMES = ";NIGHT;DAY;ODDS;ENDS;ORDER;CHAOS;PAIN;SUFFERING;CRIME;PUNISHMENT;PURE;SIMPLE;ILLUSION;REALITY;RESEARCH;DEVELOPMENT;RISE;FALL;ROUGH;TUMBLE;HIT;RUN;HIDE;SEEK;SPITE;MALICE;STAND;DELIVER;SUPPLY;DEMAND;TRIAL;ERROR;ROUGH;TUMBLE ;WAX;WANE ;ASSAULT;BATTERY;BOOM;BUST;BOUND;DETERMINED;DEAD;GONE;LIFE;DEATH;FIRE;ICE;";
        
        /// <summary>
        /// The numeric values index the per-site arrays built in the constructor, so MagicCardsInfo
        /// selects element 0 and Gatherer element 1; a new site needs an entry in each array.
        /// </summary>
        public enum Site : int
        {
            MagicCardsInfo = 0,
            Gatherer = 1,
        }
        
        public enum Status : int
        {
            Error = -1,
            OK = 1,
            Updating = 2,
        }

        /// <summary>
        /// Keeps MonitorQueue running; set true just before the thread starts and false by Dispose.
        /// </summary>
        private bool m_Looping;
        /// <summary>
        /// Set by the polling thread when an item starts and cleared by whichever completion or
        /// failure path ends that item; the polling thread spins until it is false.
        /// </summary>
        private bool m_Busy;
        private Queue<WorkqueueItem> m_ImageQueue;
        /// <summary>
        /// The item being processed; the WebClient callbacks read its Name when reporting, so it
        /// must not change until m_Busy is cleared.
        /// </summary>
        private WorkqueueItem m_CurrentItem;
        /// <summary>
        /// Card built by the page parse and completed with the image bytes in AsynchDataComplete.
        /// </summary>
        private CollectionEntityBase m_CurrentCard;
        /// <summary>
        /// Checked by both wait loops in MonitorQueue, so Dispose stops the thread within about one
        /// 10 ms sleep, even in the middle of an item.
        /// </summary>
        private bool m_ExitNow;
        private Thread m_Thread;
        /// <summary>
        /// One client serves both download stages; items are handled one at a time, so it carries
        /// one request at a time.
        /// </summary>
        private WebClient m_Client;
        private string m_HTML;
        /// <summary>
        /// Stays 0 in this class and is copied into each parsed card's ID.
        /// </summary>
        private int m_CardID;
        /// <summary>
        /// Set by the page parse: a path appended to the site root on MagicCardsInfo, a
        /// multiverseid value on Gatherer; it fills the {0} of m_CardURL for the image request.
        /// </summary>
        private string m_CardImageURL;
        /// <summary>
        /// The site of the current item, taken from m_NextDataSite when the item starts, so
        /// SetDataSite changes it only between items.
        /// </summary>
        private Site m_DataSite;
        /// <summary>
        /// Written by SetDataSite from any thread and read only when an item starts.
        /// </summary>
        private Site m_NextDataSite;
        /// <summary>
        /// Lookup URL templates per site, with {0} taking the adjusted card name.
        /// </summary>
        private string[] m_Address;
        /// <summary>
        /// Image URL templates per site, with {0} taking m_CardImageURL.
        /// </summary>
        private string[] m_CardURL;
        /// <summary>
        /// Per-site replacement for the Æther spelling in a name before it goes into the lookup
        /// URL.
        /// </summary>
        private string[] m_AEther;
        /// <summary>
        /// Per-site text whose presence in a result page means the search matched no card.
        /// </summary>
        private string[] m_NoResults;
        /// <summary>
        /// Per-site replacement for spaces in the name: a plus sign on MagicCardsInfo, and on
        /// Gatherer a regular-expression whitespace escape, because that lookup template wraps the
        /// name in an anchored pattern.
        /// </summary>
        private string[] m_SpaceCharacter;

        /// <summary>
        /// Raised on the polling thread when an item is dequeued, before its download starts.
        /// </summary>
        public event Work_StartedEventHandler Work_Started;
        /// <summary>
        /// Raised on the polling thread once m_Busy clears, after the item's Work_Update.
        /// </summary>
        public event Work_FinishedEventHandler Work_Finished;
        /// <summary>
        /// Raised with the finished card, or with null when the lookup, the parse or the image
        /// download fails.
        /// </summary>
        public event Work_UpdateEventHandler Work_Update;

        /// <summary>
        /// Starts the polling thread before returning, so queued items are processed at once;
        /// Dispose is needed to stop that thread.
        /// </summary>
        public Workqueue()
        {
            m_Looping = false;
            m_Busy = false;
            m_ImageQueue = new Queue<WorkqueueItem>();
            m_ExitNow = false;
            m_Client = new WebClient();
            m_CardID = 0;
            m_DataSite = Site.MagicCardsInfo;
            m_NextDataSite = Site.MagicCardsInfo;
            m_Address = new string[] { "http://magiccards.info/card.php?card={0}", "http://gatherer.wizards.com/Pages/Search/Default.aspx?action=advanced&name=+[m/^{0}$/]" };
            m_CardURL = new string[] { "http://magiccards.info{0}", "http://gatherer.wizards.com/Handlers/Image.ashx?multiverseid={0}&type=card" };
            m_AEther = new string[] { "%C3%86ther", "\\xC6ther" };
            m_NoResults = new string[] { "no cards found", "zero results" };
            m_SpaceCharacter = new string[] { "+", "\\s" };

            // Handlers are attached before the thread starts, so no download can complete without
            // them.
            m_Client.DownloadDataCompleted += AsynchDataComplete;
            m_Client.DownloadStringCompleted += AsynchStringComplete;

            // Must be true before Start, or MonitorQueue would exit on its first test.
            m_Looping = true;
            m_Thread = new Thread(MonitorQueue);
            m_Thread.Start();
        }

        /// <summary>
        /// Only stores the choice; a request already in flight is not touched.
        /// </summary>
        public void SetDataSite(Site TheSite)
        {
            m_NextDataSite = TheSite;
        }

        /// <summary>
        /// Only sets flags: the polling thread returns within about 10 ms, and a request already
        /// started is left to finish, with its callback still raising Work_Update.
        /// </summary>
        public void Dispose()
        {
            m_Looping = false;
            m_Busy = false;
            m_ExitNow = true;
        }

        /// <summary>
        /// The queue is locked, as it is dequeued on the polling thread.
        /// </summary>
        public void Add(WorkqueueItem NewItem)
        {
            lock (m_ImageQueue) { m_ImageQueue.Enqueue(NewItem); }
        }

        /// <summary>
        /// Runs on the thread started by the constructor, polling the queue every 10 ms while
        /// m_Looping holds and m_ExitNow is unset.
        /// </summary>
        private void MonitorQueue()
        {
            while (m_Looping && !m_ExitNow)
            {
                WorkqueueItem NextItem = null;
                // Takes at most one item per pass, under the same lock that Add and Flush use; the
                // lock is released before any network work starts.
                lock (m_ImageQueue) { if (m_ImageQueue.Count > 0) { NextItem = m_ImageQueue.Dequeue(); } }
                if (NextItem != null)
                {
                    if (Work_Started != null) { Work_Started(); }
                    // Set before DownloadCardImage, because that call can fail synchronously and
                    // clear it; setting it afterwards would leave this loop waiting forever.
                    m_Busy = true;

                    m_CurrentItem = NextItem;
                    m_DataSite = m_NextDataSite;
                    DownloadCardImage();
                    // Waits for a callback to clear m_Busy; a request that never completes keeps
                    // the thread here until Dispose.
                    while (m_Busy) { Thread.Sleep(10); if (m_ExitNow) { return; } }

                    if (Work_Finished != null) { Work_Finished(); }
                }

                // The pause also follows each item, so an empty queue costs one check per 10 ms.
                Thread.Sleep(10);
                if (m_ExitNow) { return; }
            }
        }

        /// <summary>
        /// Example: a queued name "Giant Growth" on MagicCardsInfo gives a lookup with
        /// "Giant+Growth". The Æther spelling is replaced before the spaces. Only the request is
        /// started here; its result arrives in AsynchStringComplete.
        /// </summary>
        private void DownloadCardImage()
        {
            try
            {
                // Builds the lookup URL for the current site. A failure to start the request is
                // reported as a null card, and m_Busy is cleared.
                m_Client.DownloadStringAsync(new Uri(string.Format(m_Address[(int)m_DataSite], m_CurrentItem.Name.Replace("Æther", m_AEther[(int)m_DataSite]).Replace(" ", m_SpaceCharacter[(int)m_DataSite]))));
            }
            catch
            {
                // A synchronous failure, such as a malformed URI, is reported on the polling
                // thread rather than from a callback.
                if (Work_Update != null) { Work_Update(null, m_CurrentItem.Name); }
                m_Busy = false;
            }
        }

        /// <summary>
        /// Runs when the page download ends, on a thread chosen by WebClient rather than the
        /// polling thread. Reading e.Result when Error is set would throw, so it is read only on
        /// the success branch.
        /// </summary>
        private void AsynchStringComplete(object sender, DownloadStringCompletedEventArgs e)
        {
            if (e.Error == null)
            {
                m_HTML = e.Result;
                // A page that contains the site's no-results text ends the item with a null card,
                // without parsing.
                if (m_HTML.IndexOf(m_NoResults[(int)m_DataSite])==-1)
                {
                    try
                    {
                        // The site captured when the item started picks the parser, matching the
                        // template used for the request.
                        if (m_DataSite == Site.MagicCardsInfo)
                        {
                            m_CurrentCard = ParseCardData_MagicCardInfo(m_HTML);
                        }
                        else
                        {
                            m_CurrentCard = ParseCardData_Gatherer(m_HTML);
                        }

                        // m_CardImageURL was set as a side effect of the parse just before, so the
                        // parse has to run first. A Gatherer page without the details table has
                        // already been reported and m_Busy cleared.
                        if (m_Busy) { m_Client.DownloadDataAsync(new Uri(string.Format(m_CardURL[(int)m_DataSite], m_CardImageURL))); }
                    }
                    catch
                    {
                        // A page that lacks a marker the parse reads fails like a card not found.
                        if (Work_Update != null) { Work_Update(null, m_CurrentItem.Name); }
                        m_Busy = false;
                    }
                }
                else
                {
                    if (Work_Update != null) { Work_Update(null, m_CurrentItem.Name); }
                    m_Busy = false;
                }
            }
            else
            {
                // Network failures and cancellations end here.
                if (Work_Update != null) { Work_Update(null, m_CurrentItem.Name); }
                m_Busy = false;
            }
        }

        /// <summary>
        /// Runs when the image download ends. e.Result throws when the download failed or was
        /// cancelled, and the catch turns that into a null-card report.
        /// </summary>
        private void AsynchDataComplete(object sender, DownloadDataCompletedEventArgs e)
        {
            try
            {
                m_CurrentCard.Image = e.Result;
                if (Work_Update != null) { Work_Update(m_CurrentCard, m_CurrentItem.Name); }
            }
            catch
            {
                if (Work_Update != null) { Work_Update(null, m_CurrentItem.Name); }
            }
            // Cleared on both paths, after Work_Update has run, which lets MonitorQueue raise
            // Work_Finished.
            m_Busy = false;
        }

        /// <summary>
        /// Reads the card's fields from a MagicCardsInfo page by successive Parse calls on marker
        /// text.
        /// </summary>
        private CollectionEntityBase ParseCardData_MagicCardInfo(string HTML)
        {
            CollectionEntityBase CurrentCard;
            CurrentCard = new CollectionEntityBase();

            // Narrowing to the table first keeps later markers from matching elsewhere on the
            // page. If the table is missing, HTML becomes null and the next Parse throws into the
            // caller's catch.
            HTML = Parse<string>(HTML, "class=\"t0\">", "</table>");
            CurrentCard.ID = m_CardID;
            CurrentCard.Name = Parse<string>(HTML, ".html\">", "</a>");
            CurrentCard.Name = CurrentCard.Name.Replace("Ã†", "Æ");
            CurrentCard.Type = Parse<string>(HTML, "<p>", "<br").Trim();
            if (CurrentCard.Type.IndexOf(",")>0)
            {
                CurrentCard.Type = CurrentCard.Type.Substring(0, CurrentCard.Type.IndexOf(","));
            }
            
            // Any type containing "land", in any case, skips the cost lookup; GetColor then maps
            // the empty cost to "Land".
            if (CurrentCard.Type.ToLower().IndexOf("land") == -1)
            {
                // Example: a type line "Instant, 1R (2)" gives Type "Instant" after the comma cut,
                // then ManaCost "1R" from the text between "Instant," and "(", then
                // ConvertedManaCost 2 from the text between "1R (" and ")".
                CurrentCard.ManaCost = Parse<string>(HTML, CurrentCard.Type+",", "(");
                if (CurrentCard.ManaCost == null)
                {
                    // A missing cost becomes empty, which GetColor also reads as "Land".
                    CurrentCard.ManaCost = "";
                }
                else
                {
                    CurrentCard.ConvertedManaCost = Parse<int>(HTML, CurrentCard.ManaCost+" (", ")");
                }
            }
            else
            {
                CurrentCard.ManaCost = "";
                CurrentCard.ConvertedManaCost = 0;
            }
            CurrentCard.Color = GetColor(CurrentCard.ManaCost);
            // The highlighted bold text is tried first, then the contents of the card text box.
            CurrentCard.Text = Parse<string>(HTML, "<b style=\"background: #feffc5;\">", "</b>");
            if (CurrentCard.Text == null || CurrentCard.Text.Length==0)
            {
                CurrentCard.Text = Parse<string>(HTML, "Card Text:</div><div class=\"value\"><div class=\"cardtextbox\"></div><div class=\"cardtextbox\">", "</div>");
            }
            // The first image source inside the narrowed table is taken as the image path.
            m_CardImageURL = Parse<string>(HTML, "<img src=\"", "\"");

            // Null text becomes empty; text longer than one character on a non-land card may
            // change the color through GetSpecialCardColor.
            if (CurrentCard.Text == null) 
            { 
                CurrentCard.Text = ""; 
            }
            else if (CurrentCard.Text.Length > 1 && CurrentCard.Type.ToLower().IndexOf("land") == -1)
            {
                CurrentCard.Color = GetSpecialCardColor(CurrentCard.Color, CurrentCard.Name, CurrentCard.Text);
            }

            CurrentCard.Expansion = "";
            CurrentCard.Artist = "";

            return CurrentCard;
        }

        /// <summary>
        /// If no details table is found, this method itself reports a null card and clears m_Busy,
        /// and returns a blank card, which the caller then leaves alone.
        /// </summary>
        private CollectionEntityBase ParseCardData_Gatherer(string HTML)
        {
            CollectionEntityBase CurrentCard;
            CurrentCard = new CollectionEntityBase();

            if (HTML != null && HTML.Length > 0)
            {
                // Later markers are searched only inside the details table.
                HTML = Parse<string>(HTML, "<!-- Card Details Table -->", "<!-- End Card Details Table -->");
                if (HTML != null && HTML.Length > 0)
                {
                    CurrentCard.ID = m_CardID;
                    // The first value div in the table is read as the name.
                    CurrentCard.Name = Parse<string>(HTML, "<div class=\"value\">", "</div>").Trim();
                    CurrentCard.Name = CurrentCard.Name.Replace("Ã†", "Æ");
                    // The type is the text between tags in the Types row; a fixed character
                    // sequence in it is replaced by a hyphen.
                    CurrentCard.Type = Parse<string>(Parse<string>(HTML, "Types:</div>", "/div>").Trim(),">","<").Trim().Replace(" â€" + Strings.Chr(148), "-");
                    if (CurrentCard.Type.ToLower().IndexOf("land") == -1)
                    {
                        // The cost is read from the symbol image markup in the Mana Cost row and
                        // turned into letters and digits by ProcessManaCost.
                        CurrentCard.ManaCost = ProcessManaCost(Parse<string>(Parse<string>(HTML, "Mana Cost:</div>", "iv>").Trim(), ">", "</d").Trim());
                        if (CurrentCard.ManaCost == null)
                        {
                            CurrentCard.ManaCost = "";
                        }
                        else
                        {
                            // Conversions.ToInteger throws on a missing or non-numeric value, and
                            // the exception reaches the catch in AsynchStringComplete.
                            CurrentCard.ConvertedManaCost = Conversions.ToInteger(Parse<string>(Parse<string>(HTML, "Converted Mana Cost:</div>", "/div>").Trim(), ">", "<").Trim());
                        }
                    }
                    else
                    {
                        CurrentCard.ManaCost = "";
                        CurrentCard.ConvertedManaCost = 0;
                    }
                    CurrentCard.Color = GetColor(CurrentCard.ManaCost);
                    CurrentCard.Text = Parse<string>(HTML, "<b style=\"background: #feffc5;\">", "</b>");
                    if (CurrentCard.Text == null || CurrentCard.Text.Length == 0)
                    {
                        // The fallback text spans from the Card Text label to the Expansion label.
                        CurrentCard.Text = Parse<string>(HTML, "Card Text:</div>", "Expansion:</div>");
                    }

                    if (CurrentCard.Text == null) 
                    { 
                        CurrentCard.Text = ""; 
                    }
                    else if (CurrentCard.Text.Length > 1 && CurrentCard.Type.ToLower().IndexOf("land") == -1)
                    {
                        CurrentCard.Color = GetSpecialCardColor(CurrentCard.Color, CurrentCard.Name, CurrentCard.Text);
                    }

                    CurrentCard.Expansion = "";
                    CurrentCard.Artist = "";
                    // Text is used only for the color check above and then cleared, so Gatherer
                    // cards carry no text.
                    CurrentCard.Text = "";
                    ////CARD IMAGE NEEDS GATHERER MULITERVERSEID
                    m_CardImageURL = Parse<string>(Parse<string>(HTML, "<img src=\"", "\""), "multiverseid=", "&");
                }
                else
                {
                    if (Work_Update != null) { Work_Update(null, m_CurrentItem.Name); }
                    m_Busy = false;
                }
            }
            else
            {
                if (Work_Update != null) { Work_Update(null, m_CurrentItem.Name); }
                m_Busy = false;
            }

            return CurrentCard;
        }

        /// <summary>
        /// Each pass takes the first value after "name=" up to "&amp;" in the remaining text, then
        /// drops the text through the first letter of the next "symbol". When each symbol URL has
        /// name= before symbol, this gives one value per symbol: two symbol images with name=2 and
        /// name=G give "2G".
        /// </summary>
        private static string ProcessManaCost(string ManaCost)
        {
            string ConvertedManaCost;
            ConvertedManaCost = string.Empty;
            while (ManaCost.IndexOf("symbol") > -1)
            {
                ConvertedManaCost = ConvertedManaCost + Parse<string>(ManaCost, "name=", "&");
                ManaCost = ManaCost.Remove(0, ManaCost.IndexOf("symbol") + 1);
            }
            return ConvertedManaCost;
        }

        /// <summary>
        /// The color is overridden only when the text contains the card name followed by " is ".
        /// Each color word found in the lower-cased text sets that color, and a second one makes it
        /// "Gold". "colorless" and "all colors" count only when no color word matched. Example:
        /// name "Foo", text "Foo is blue and black." gives Blue, then Gold. With no match, the
        /// color passed in is returned.
        /// </summary>
        private static string GetSpecialCardColor(string CurrentColor, string CardName, string CardText)
        {
            string RetColor = "";
            if (CardText.IndexOf(CardName + " is ") > -1)
            {
                if (CardText.ToLower().IndexOf("white") > -1) { RetColor = "White" ; }
                if (CardText.ToLower().IndexOf("blue") > -1) { if (RetColor.Length == 0) { RetColor = "Blue"; } else { RetColor = "Gold"; } }
                if (CardText.ToLower().IndexOf("black") > -1) { if (RetColor.Length == 0) { RetColor = "Black"; } else { RetColor = "Gold"; } }
                if (CardText.ToLower().IndexOf("red") > -1) { if (RetColor.Length == 0) { RetColor = "Red"; } else { RetColor = "Gold"; } }
                if (CardText.ToLower().IndexOf("green") > -1) { if (RetColor.Length == 0) { RetColor = "Green"; } else { RetColor = "Gold"; } }
                if (CardText.ToLower().IndexOf("colorless") > -1 && RetColor.Length == 0) { RetColor = "Colorless"; }
                if (CardText.ToLower().IndexOf("all colors") > -1 && RetColor.Length == 0) { RetColor = "Gold"; }
            }
            if (RetColor.Length == 0) { RetColor = CurrentColor; }
            return RetColor;
        }

        /// <summary>
        /// An empty cost means "Land". Otherwise the braces are stripped from each token: a numeric
        /// token sets "Colorless", and a colored token that differs from the last one recorded sets
        /// its color if nothing or only Colorless is set, or else "Gold" and ends the scan.
        /// Example: "2WW" goes 2 to Colorless, W to White, and the second W is skipped as equal;
        /// "1WU" ends as Gold.
        /// </summary>
        private static string GetColor(string ManaCost)
        {
            string ConvertedCost;
            int i;
            string[] SplitCost;
            string MasterColor ="";
            i = 0;
            ConvertedCost = "";
            if (ManaCost.Length==0)
            {
                MasterColor = "Land";
            }
            else
            {
                SplitCost = RipManaCostToArray(ManaCost);
                for (i = 0; i < SplitCost.Length; i++)
                {
                    SplitCost[i] = SplitCost[i].Replace("{", "").Replace("}", "");
                    if (Information.IsNumeric(SplitCost[i]) == false)
                    {
                        if (SplitCost[i].Length > 0 && SplitCost[i] != ConvertedCost)
                        {
                            if (MasterColor.Length == 0 | MasterColor == "Colorless")
                            {
                                // An unknown symbol maps to an empty string, which leaves the next
                                // colored symbol free to set the color; "XR" gives Red.
                                MasterColor = GetColorStringFromSymbol(SplitCost[i]);
                                ConvertedCost = SplitCost[i];
                            }
                            else
                            {
                                MasterColor = "Gold";
                                //AT THIS POINT, WE'RE DONE
                                break;
                            }
                        }
                    }
                    else
                    {
                        MasterColor = "Colorless";
                    }
                }
            }
            return MasterColor;
        }

        /// <summary>
        /// Splits a cost into tokens: a leading digit becomes its own token, then each "{...}"
        /// group is one token and any other character is one token. Example: "3G" gives ["3","G"],
        /// and "{2/U}{G}" gives ["{2/U}","{G}"].
        /// </summary>
        private static string[] RipManaCostToArray(string ManaCost)
        {
            string CurrentChar;
            List<string> ReturnList = new List<string>();

            ////LOWEST COLORLESS VALUE
            CurrentChar = string.Empty;
            while (ManaCost.Length > 0 && Information.IsNumeric(ManaCost.Substring(0, 1)))
            {
                CurrentChar = ManaCost.Substring(0, 1);
                ManaCost = ManaCost.Remove(0, 1);
            }
            if (CurrentChar.Length > 0) { ReturnList.Add(CurrentChar); }

            ////COLOR FORMAT
            while (ManaCost.Length > 0)
            {
                ////THIS SHOULD RETURN {X} WHERE X IS POSSIBLY 2/U
                CurrentChar = ManaCost.Substring(0, 1);
                if (CurrentChar == "{")
                {
                    // The token runs through the first closing brace, so a hybrid symbol such as
                    // {2/U} stays whole.
                    CurrentChar = ManaCost.Substring(0, ManaCost.IndexOf("}") + 1);
                    ManaCost = ManaCost.Remove(0, CurrentChar.Length);
                }
                else
                {
                    ManaCost = ManaCost.Remove(0, 1);
                }
                ReturnList.Add(CurrentChar);
            }

            return ReturnList.ToArray();
        }

        /// <summary>
        /// Single symbols and the 2/x hybrids map to one color, and two-color hybrids map to a pair
        /// name. Matching ignores case, and anything else returns an empty string.
        /// </summary>
        private static string GetColorStringFromSymbol(string Symbol)
        {
            string UCaseSymbol;
            UCaseSymbol = Symbol.ToUpper();
            if (UCaseSymbol == "R" || UCaseSymbol == "2/R") { return "Red"; }
            if (UCaseSymbol == "G" || UCaseSymbol == "2/G") { return "Green"; }
            if (UCaseSymbol == "B" || UCaseSymbol == "2/B") { return "Black"; }
            if (UCaseSymbol == "W" || UCaseSymbol == "2/W") { return "White"; }
            if (UCaseSymbol == "U" || UCaseSymbol == "2/U") { return "Blue"; }

            if (UCaseSymbol == "W/U") { return "White/Blue"; }
            if (UCaseSymbol == "B/R") { return "Black/Red"; }
            if (UCaseSymbol == "R/G") { return "Red/Green"; }
            if (UCaseSymbol == "U/B") { return "Blue/Black"; }
            if (UCaseSymbol == "G/W") { return "Green/White"; }

            if (UCaseSymbol == "R/W") { return "Red/White"; }
            if (UCaseSymbol == "W/B") { return "White/Black"; }
            if (UCaseSymbol == "U/R") { return "Blue/Red"; }
            if (UCaseSymbol == "B/G") { return "Black/Green"; }
            if (UCaseSymbol == "G/U") { return "Green/Blue"; }

            return "";
        }

        /// <summary>
        /// Builds a brace-wrapped cost from the alt text of each image tag in the Mana Cost value,
        /// then converts the words. Example: alts "Two" and "Green" give "{Two}{Green}", then
        /// "{2}{G}".
        /// </summary>
        private static string GetManaCost(string HTMLData)
        {
            System.Text.StringBuilder ManaBuilder = new StringBuilder("");

            string CastData = "";
            HTMLData = Parse<string>(HTMLData, "Mana Cost:</div><div class=\"value\">", "</div>");
            if (HTMLData != null && HTMLData.Length > 0)
            {
                while (HTMLData.Length > 0)
                {
                    CastData = HTMLData.Substring(0, HTMLData.IndexOf("/>") + 2);
                    HTMLData = HTMLData.Remove(0, CastData.Length).Trim();
                    CastData = Parse<string>(CastData, "alt=\"", "\"");
                    ManaBuilder.Append("{" + CastData + "}");
                }
            }

            return ConvertManaString(ManaBuilder.ToString());
        }

        /// <summary>
        /// Replaces color and number words with symbol letters and digits by plain substring
        /// replacement, in the order written.
        /// </summary>
        private static string ConvertManaString(string ManaCostString)
        {
            ManaCostString = ManaCostString.Replace("Red", "R");
            ManaCostString = ManaCostString.Replace("Green", "G");
            ManaCostString = ManaCostString.Replace("Blue", "U");
            ManaCostString = ManaCostString.Replace("Black", "B");
            ManaCostString = ManaCostString.Replace("White", "W");

            ManaCostString = ManaCostString.Replace("One", "1");
            ManaCostString = ManaCostString.Replace("Two", "2");
            ManaCostString = ManaCostString.Replace("Three", "3");
            ManaCostString = ManaCostString.Replace("Four", "4");
            ManaCostString = ManaCostString.Replace("Five", "5");
            ManaCostString = ManaCostString.Replace("Six", "6");
            ManaCostString = ManaCostString.Replace("Seven", "7");
            ManaCostString = ManaCostString.Replace("Eight", "8");
            ManaCostString = ManaCostString.Replace("Nine", "9");
            ManaCostString = ManaCostString.Replace("Ten", "10");
            ManaCostString = ManaCostString.Replace("Eleven", "11");
            ManaCostString = ManaCostString.Replace("Twelve", "12");
            ManaCostString = ManaCostString.Replace("Thirteen", "13");
            ManaCostString = ManaCostString.Replace("Fourteen", "14");
            ManaCostString = ManaCostString.Replace("Variable Colorless", "X");

            return ManaCostString;
        }

        /// <summary>
        /// Returns the trimmed text between the first StartKey and the next EndKey after it,
        /// converted to T with the Visual Basic rules. A missing StartKey or EndKey, or nothing
        /// between them, gives the default of T, which is null for string and 0 for int; a
        /// non-numeric value throws for int. Example: "ab&lt;p&gt;Elf&lt;br" with "&lt;p&gt;" and
        /// "&lt;br" gives StartPos 5, EndRet 8 and "Elf".
        /// </summary>
        private static T Parse<T>(string HTMLData, string StartKey, string EndKey)
        {
            //CURRENTLY ONLY RETURNS STRING AND INTEGER
            int EndRet, RetLength;
            object RetVal = null;
            int StartPos = HTMLData.IndexOf(StartKey) + StartKey.Length;
            if (StartPos > StartKey.Length && StartPos < HTMLData.Length)
            {
                EndRet = HTMLData.IndexOf(EndKey, StartPos);
                RetLength = EndRet - StartPos;
                if (RetLength > 0)
                {
                    RetVal = Strings.Trim(HTMLData.Substring(StartPos, RetLength));
                }
            }
            else
            {
                RetVal = null;
            }
            return Conversions.ToGenericParameter<T>(RetVal);
        }

        /// <summary>
        /// Empties the queue and cancels a download still running, whose completion handler then
        /// reports the card as not found and releases the waiting loop.
        /// </summary>
        public void Flush()
        {
            m_Client.CancelAsync();
            // Queued items removed here raise no events; only the running item gets a report.
            lock (m_ImageQueue) { m_ImageQueue.Clear(); }
        }
        
        public delegate void Work_StartedEventHandler();
        public delegate void Work_FinishedEventHandler();
        /// <summary>
        /// NewCard is null for every failure, and CardName is always the name as it was queued, not
        /// the parsed one.
        /// </summary>
        public delegate void Work_UpdateEventHandler(CollectionEntityBase NewCard, string CardName);


    }
}
