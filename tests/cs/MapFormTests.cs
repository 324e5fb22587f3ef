/*
 * Drives part 001's start form in this process, reaching its private controls and fields by
 * reflection, and checks the map picture, zooming and panning against a local web host. Field,
 * Click and PressKey reach members that are not public. WaitFor pumps Windows messages between its
 * checks, so work the form queues on this thread can run while the test waits. Each test starts
 * with OpenMap and disposes the form at the end.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using SmartDeviceApplication1;
using Xunit;

namespace Tests
{
    // Part 001's start form against the mapping service's stand-in in the web host.
    [Collection("part 001's forms")]
    public class MapFormTests
    {
        /// <summary>
        /// A wrong name makes GetField return null, so the call throws instead of returning a
        /// default.
        /// </summary>
        internal static T Field<T>(object form, string name)
        {
            return (T)form.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form);
        }

        internal static void WaitFor(Func<bool> condition)
        {
            Stopwatch waited = Stopwatch.StartNew();
            while (!condition())
            {
                // Fails the test after 60 seconds rather than letting it hang when a map never
                // arrives.
                Assert.True(waited.Elapsed < TimeSpan.FromSeconds(60), "timed out");
                // The form runs on this thread, so without DoEvents its queued messages would not
                // be handled and the condition might never change.
                Application.DoEvents();
                Thread.Sleep(50);
            }
        }

        internal static void Click(object form, string menuItem)
        {
            Field<MenuItem>(form, menuItem).PerformClick();
        }

        static byte[] Png(Image image)
        {
            MemoryStream png = new MemoryStream();
            image.Save(png, ImageFormat.Png);
            return png.ToArray();
        }

        // Opens the start form and waits until its first map is in place.
        internal static ShowCurrentLocationMap OpenMap()
        {
            ShowCurrentLocationMap form = new ShowCurrentLocationMap();
            form.Show();
            PictureBox picture = Field<PictureBox>(form, "pictureBox1");
            // Waits for both the image and the picture's offset of -60, the state the other tests
            // start from.
            WaitFor(() => picture.Image != null && picture.Left == -60);
            return form;
        }

        static void PressKey(ShowCurrentLocationMap form, Keys key)
        {
            // ProcessDialogKey is not public, so it is invoked by reflection, as if the key had
            // reached the form.
            typeof(ShowCurrentLocationMap).GetMethod("ProcessDialogKey", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form, new object[] { key });
        }

        [Fact]
        public void StartFormShowsTheMapWithThePhonesPinInTheCentre()
        {
            using (ShowCurrentLocationMap form = OpenMap())
            {
                Bitmap map = (Bitmap)Field<PictureBox>(form, "pictureBox1").Image;
                Assert.Equal(new Size(292, 296), map.Size);
                // In the 292×296 map, (146, 148) is the centre pixel, and it must be red.
                Assert.Equal(Color.Red.ToArgb(), map.GetPixel(146, 148).ToArgb());
            }
        }

        [Fact]
        public void ZoomInAndZoomOutFetchMapsAtHalfAndDoubleZoom()
        {
            using (ShowCurrentLocationMap form = OpenMap())
            {
                PictureBox picture = Field<PictureBox>(form, "pictureBox1");
                Image first = picture.Image;
                // Encoded as PNG so that later maps can be compared by their content rather than
                // by reference.
                byte[] firstPng = Png(first);
                Click(form, "menuItem7");
                WaitFor(() => picture.Image != first);
                Image zoomedIn = picture.Image;
                Assert.Equal(0.5, Field<double>(form, "ZoomFactor"));
                Assert.NotEqual(firstPng, Png(zoomedIn));

                Click(form, "menuItem8");
                WaitFor(() => picture.Image != zoomedIn);
                Assert.Equal(1.0, Field<double>(form, "ZoomFactor"));
                // Zooming back to 1.0 must give exactly the same encoded image as the first map.
                Assert.Equal(firstPng, Png(picture.Image));
            }
        }

        [Fact]
        public void ArrowKeysSlideThePictureAndPanTheMapAtTheScrollBarsEnd()
        {
            using (ShowCurrentLocationMap form = OpenMap())
            {
                PictureBox picture = Field<PictureBox>(form, "pictureBox1");
                HScrollBar scrollBar = Field<HScrollBar>(form, "hScrollBar2");
                Image first = picture.Image;
                // Three presses bring the scroll bar to 0 and the picture to Left 0 without
                // fetching a new map.
                for (int press = 0; press < 3; press++)
                    PressKey(form, Keys.Left);
                Assert.Equal(0, scrollBar.Value);
                Assert.Equal(0, picture.Left);
                Assert.Same(first, picture.Image);

                int moved = -1;
                // Records which thread moves the picture, so the test can check that the move
                // after the fetch runs on the test's own thread.
                picture.LocationChanged += delegate { moved = Thread.CurrentThread.ManagedThreadId; };
                PressKey(form, Keys.Left);
                // The fourth press pans the map: a new image arrives and the scroll bar goes back
                // to 3.
                WaitFor(() => picture.Image != first && scrollBar.Value == 3);
                Assert.Equal(Thread.CurrentThread.ManagedThreadId, moved);
                Assert.Equal(-0.5, Field<double>(form, "PanHorizontal"));
                Assert.Equal(-60, picture.Left);
                // With PanHorizontal at -0.5 the map has moved, so the centre pixel is no longer
                // red.
                Assert.NotEqual(Color.Red.ToArgb(), ((Bitmap)picture.Image).GetPixel(146, 148).ToArgb());
            }
        }
    }
}
