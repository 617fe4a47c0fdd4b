namespace DMPLibrary.Tools
{
    /// <summary>An error of a shared-record call: its code ("DMPOk", "DMPSystemError", an acknowledgement type …) and text.</summary>
    public class tErreursDMP
    {
        public string CodeErreur;
        public string LibelleErreur;
    }
}
