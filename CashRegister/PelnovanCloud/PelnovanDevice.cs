namespace PelnovanCloud
{
    /// <summary>
    /// One entry in PelnovanAuth.SerialNumbers.
    /// </summary>
    public class PelnovanDevice
    {
        public int Id { get; set; }
        public string SerialNo { get; set; }
    }
}
