namespace TM59Wizard.Error_Form
{
    /// <summary>
    /// One issue found in the gains grid: its message, grade, zone and column.
    /// </summary>
    public class ErrorNodes
    {
        public string Message { get; }
        public IssueType IssueType { get; }
        public string Zone { get; }
        public string Column { get; }

        public ErrorNodes(string message, IssueType issueType, string zone, string column)
        {
            Message = message;
            IssueType = issueType;
            Zone = zone;
            Column = column;
        }
    }
}
