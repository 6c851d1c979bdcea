/*
 * Result of a report run, starting as unsuccessful with the text Yeni.
 */
namespace ERPServis
{
    class ReportResponse
    {
        public bool Status { get; set; }
        public string Description { get; set; }

        public ReportResponse()
        {
            Status = false;
            Description = "Yeni";
        }
    }
}
