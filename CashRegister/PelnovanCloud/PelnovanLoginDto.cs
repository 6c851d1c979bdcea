namespace PelnovanCloud
{
    /// <summary>
    /// Carries only the two credentials that GetPelnovanLoginDto copies from PelnovanAuth.
    /// </summary>
    public class PelnovanLoginDto
    {
        public string AppToken { get; set; }
        public string ApiKey { get; set; }
    }
}
