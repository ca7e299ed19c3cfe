// Shared by the stand-ins for the simulation host's libraries: the host reports progress by
// posting window messages to the handle the caller passes. Under Mono they go through WinForms'
// own message queue (XplatUI.PostMessage), elsewhere through user32's PostMessage.
using System;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace Tas
{
    internal static class HostMessages
    {
        internal static void Post(int hwnd, int message, int wParam, int lParam)
        {
            if (hwnd == 0) return;
            var forms = typeof(Control).Assembly;
            var xplat = forms.GetType("System.Windows.Forms.XplatUI");
            if (xplat == null) { PostMessage((IntPtr)hwnd, message, (IntPtr)wParam, (IntPtr)lParam); return; }
            var msg = forms.GetType("System.Windows.Forms.Msg");
            xplat.GetMethod("PostMessage", BindingFlags.Static | BindingFlags.NonPublic | BindingFlags.Public, null,
                    new[] { typeof(IntPtr), msg, typeof(IntPtr), typeof(IntPtr) }, null)
                .Invoke(null, new object[] { (IntPtr)hwnd, Enum.ToObject(msg, message), (IntPtr)wParam, (IntPtr)lParam });
        }

        [DllImport("user32.dll")]
        static extern bool PostMessage(IntPtr hWnd, int msg, IntPtr wParam, IntPtr lParam);
    }
}
