using System;
using System.Runtime.InteropServices;
using System.Windows;
using System.Windows.Interop;
using System.Windows.Media.Imaging;

namespace Galtarix.Shared.WPF
{
    /// <summary>
    /// Helpers of the WPF windows: owners of WinForms dialogs, images of the program's resources,
    /// the title bar's boxes and the window's place on the screens.
    /// </summary>
    public static class Tools
    {
        private const int GWL_STYLE = -16;
        private const int WS_MAXIMIZEBOX = 0x10000;
        private const int WS_MINIMIZEBOX = 0x20000;

        [DllImport("user32.dll")]
        private static extern int GetWindowLong(IntPtr hwnd, int index);

        [DllImport("user32.dll")]
        private static extern int SetWindowLong(IntPtr hwnd, int index, int newStyle);

        /// <summary>
        /// Makes the WPF window the owner of the WinForms form, so that the form stays in front of it.
        /// </summary>
        public static void SetOwner(System.Windows.Forms.Form form, Window owner)
        {
            if (form == null || owner == null)
            {
                return;
            }

            new MetaWindowWPF(owner).SetOwnerForm(form);
        }

        /// <summary>
        /// The image of the program's resources at the path ("/Images/a.png"); null where there is none.
        /// </summary>
        public static BitmapImage LoadBitmapImageFromResources(string path)
        {
            try
            {
                var image = new BitmapImage();
                image.BeginInit();
                image.UriSource = new Uri("pack://application:,,," + path, UriKind.Absolute);
                image.CacheOption = BitmapCacheOption.OnLoad;
                image.EndInit();
                return image;
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>Takes the minimize box out of the window's title bar.</summary>
        public static void HideMinimizeBox(Window window)
        {
            RemoveStyle(window, WS_MINIMIZEBOX);
        }

        /// <summary>Takes the minimize and maximize boxes out of the window's title bar.</summary>
        public static void HideMinimizeAndMaximizeBoxes(this Window window)
        {
            RemoveStyle(window, WS_MINIMIZEBOX | WS_MAXIMIZEBOX);
        }

        /// <summary>
        /// Moves the window onto the screens where it lies outside them, so that at least the margin
        /// of it (in each direction) can be seen and grabbed.
        /// </summary>
        public static void MakeSureWindowIsVisible(Window window, int margin)
        {
            double left = window.Left;
            double top = window.Top;
            double width = Math.Min(window.Width, margin);
            double height = Math.Min(window.Height, margin);
            if (Classes.Screen.ToVisible(ref left, ref top, ref width, ref height))
            {
                window.Left = left;
                window.Top = top;
            }
        }

        private static void RemoveStyle(Window window, int style)
        {
            if (window == null)
            {
                return;
            }

            var hwnd = new WindowInteropHelper(window).Handle;
            if (hwnd == IntPtr.Zero)
            {
                window.SourceInitialized += (s, e) => RemoveStyle(window, style);
                return;
            }

            SetWindowLong(hwnd, GWL_STYLE, GetWindowLong(hwnd, GWL_STYLE) & ~style);
        }
    }
}
