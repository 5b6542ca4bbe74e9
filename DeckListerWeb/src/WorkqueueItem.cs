namespace DeckLister.Web
{
    /// <summary>
    /// One card name waiting in the Workqueue, with the position the caller gave it.
    /// </summary>
    public class WorkqueueItem
    {
        public string Name;
        public int Index;

        public WorkqueueItem()
        {
            Name = "";
            Index = 0;
        }

        public WorkqueueItem(string Name, int Index)
        {
            this.Name = Name;
            this.Index = Index;
        }
    }
}
