/*
 * Names the three kinds of issue: error, warning and notification.
 */
namespace TM59Wizard.Error_Form
{
    public enum IssueType
    {
        Error,
        Warning,
        Notification
    }
}
