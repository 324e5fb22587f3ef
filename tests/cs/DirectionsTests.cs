using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using SmartDeviceApplication1;
using SmartDeviceApplication1.net.mappoint.staging;
using Xunit;
using static Tests.MapFormTests;

namespace Tests
{
    // Part 001's directions and nearby search against the mapping service's stand-in.
    [Collection("part 001's forms")]
    public class DirectionsTests
    {
        // Runs action; each time it shows a form modally, the form is handed to look, or a message
        // box's text is kept, and it is closed. Mono can lose a Close made as the modal loop starts,
        // so a shown form is closed again on each tick until it hides. Returns the messages.
        static List<string> WhileModal(Action action, Action<Form> look)
        {
            List<string> messages = new List<string>();
            HashSet<Form> shown = new HashSet<Form>();
            using (Timer timer = new Timer())
            {
                // The timer ticks on the UI thread, and the modal loop started inside action keeps
                // pumping messages, so ticks keep arriving while a dialog is up.
                timer.Interval = 100;
                timer.Tick += delegate
                {
                    // ToList takes a copy first, because Close changes Application.OpenForms
                    // during the loop.
                    foreach (Form form in Application.OpenForms.Cast<Form>().Where(form => form.Modal && form.Visible).ToList())
                    {
                        // Add returns false for a form already handled, so look runs only once per
                        // showing.
                        if (shown.Add(form))
                        {
                            // Forgetting a form once it hides lets the same instance be handled
                            // again if it is shown again; the map test depends on this.
                            form.VisibleChanged += delegate { if (!form.Visible) shown.Remove(form); };
                            // Mono's message box form keeps its text in this private field. A form
                            // without the field is treated as an ordinary form and passed to look.
                            FieldInfo text = form.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
                            if (text != null)
                                messages.Add((string)text.GetValue(form));
                            else
                                look(form);
                        }
                        form.Close();
                    }
                };
                timer.Start();
                action();
            }
            return messages;
        }

        static List<string> Directions(Form shown)
        {
            List<string> directions = new List<string>();
            foreach (ListViewItem item in Field<ListView>((RouteDirectionsDisplay)shown, "listView1").Items)
                directions.Add(item.Text);
            return directions;
        }

        [Fact]
        public void KnownAddressListsDirectionsAndAnUnknownOneIsNotFound()
        {
            using (SelectAddress form = new SelectAddress())
            {
                List<string> directions = null;
                Assert.Empty(WhileModal(() => Click(form, "menuItem1"), shown => directions = Directions(shown)));
                // These lines come from RouteService. From 42.3601, -71.0589 to 42.3550, -71.0650
                // the steps are 0.0051° south and 0.0045° west (after scaling by cos 42.36°),
                // giving about 0.76 km. That rounds to 0.8 km, and the bearing is about 221°,
                // which divided by 45 rounds to 5: southwest.
                Assert.Equal(new[] { "Depart from 42.3601, -71.0589", "Head southwest for 0.8 km", "Arrive at 42.3550, -71.0650" }, directions);

                Field<TextBox>(form, "textBox1").Text = "99 Nowhere Rd";
                // An unknown address shows only a message box; if any form appears, the test
                // fails.
                Assert.Equal(new[] { "Unable to find address 99 Nowhere Rd" }, WhileModal(() => Click(form, "menuItem1"), shown => Assert.Fail("no directions")));
            }
        }

        [Fact]
        public void MapShowsTheRenderedRouteAndASecondClickReusesIt()
        {
            Route route = Globals.RouteService.CalculateSimpleRoute(new[] { Globals.PhoneLatLong, Globals.HomeLatLong }, "MapPoint.NA", SegmentPreference.Shortest);
            using (RouteDirectionsDisplay form = new RouteDirectionsDisplay(route))
            {
                List<Form> shown = new List<Form>();
                // The second click must show the very same Form6 instance, so the map is not
                // fetched and built again.
                WhileModal(() => { Click(form, "menuItem1"); Click(form, "menuItem1"); }, shown.Add);
                Assert.Equal(2, shown.Count);
                Assert.IsType<Form6>(shown[0]);
                Assert.Same(shown[0], shown[1]);
                Assert.Equal(new System.Drawing.Size(180, 176), Field<PictureBox>(shown[0], "pictureBox1").Image.Size);
            }
        }

        [Fact]
        public void BusinessesOfTheChosenTypeNearThePhoneAreReportedAndNoneWhenNoneIsInRange()
        {
            using (SelectBusinessType form = new SelectBusinessType())
            {
                List<string> Fetch() => WhileModal(() => Click(form, "menuItem1"), shown => Assert.Fail("no form"));
                // With the default selection, only the gas station is in range. The two ATMs for
                // index 1 arrive nearest first, because FindNearby sorts by distance.
                Assert.Equal(new[] { "Dock Street Gas: 617-555-0104" }, Fetch());
                Field<ComboBox>(form, "comboBox1").SelectedIndex = 1;
                Assert.Equal(new[] { "Harbor Bank ATM: 617-555-0101", "Pier Credit Union ATM: 617-555-0102" }, Fetch());

                LatLong phone = Globals.PhoneLatLong;
                // No business lies within range of 0, 0, so the message list is empty. The finally
                // block puts the shared static back for the other tests.
                Globals.PhoneLatLong = new LatLong();
                try
                {
                    Assert.Empty(Fetch());
                }
                finally
                {
                    Globals.PhoneLatLong = phone;
                }
            }
        }

        [Fact]
        public void DirectionsToHomeAreListed()
        {
            using (ShowCurrentLocationMap form = OpenMap())
            {
                List<string> directions = null;
                WhileModal(() => Click(form, "menuItem11"), shown => directions = Directions(shown));
                // From the phone to home at 42.3736, -71.1097 the steps are 0.0135° north and
                // 0.0375° west, giving about 4.43 km. That rounds to 4.4 km, and the bearing is
                // about 290°, which divided by 45 rounds to 6: west.
                Assert.Equal(new[] { "Depart from 42.3601, -71.0589", "Head west for 4.4 km", "Arrive at 42.3736, -71.1097" }, directions);
            }
        }
    }
}
