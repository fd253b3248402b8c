/*
 * Builds and maintains the data behind a weekly schedule screen. The constructor fills five
 * weekday schedule objects, a two-column resource list with three sub-resources per resource, and
 * a midday dead zone for each day. Time bar events and the day combo box then recompute each
 * resource's "Hours Committed" cell from its sub-resources' bars on one date. Button handlers
 * mutate the first resource, its sub-resources and notes, or every schedule's guidelines. Each
 * bindable collection is a dependency property, and one shared callback turns its changes into
 * PropertyChanged notifications.
 */
using System;
using System.Windows;
using System.ComponentModel;
using System.Collections.Generic;
using Dbi.SLControl.dbiSchedule;
using System.Windows.Controls;

namespace valdaZo
{
    public class MainPageViewModel : DependencyObject
    {
        #region Dependency Properties
        /// <summary>
        /// Each collection property gets a default instance, shared by every view model, and the
        /// same change callback, which SchedulePropertyChanged sorts out by comparing e.Property.
        /// </summary>
        public static readonly DependencyProperty ScheduleItemsProperty = DependencyProperty.Register("ScheduleItems", typeof(dbiListItemCollection), typeof(MainPageViewModel), new PropertyMetadata(new dbiListItemCollection(), SchedulePropertyChanged));
        public static readonly DependencyProperty SchedulesProperty = DependencyProperty.Register("Schedules", typeof(dbiScheduleObjectCollection), typeof(MainPageViewModel), new PropertyMetadata(new dbiScheduleObjectCollection(), SchedulePropertyChanged));
        public static readonly DependencyProperty ListColumnsProperty = DependencyProperty.Register("ListColumns", typeof(dbiColumnItemCollection), typeof(MainPageViewModel), new PropertyMetadata(new dbiColumnItemCollection(), SchedulePropertyChanged));
        public static readonly DependencyProperty CustomAreasProperty = DependencyProperty.Register("CustomAreas", typeof(dbiCustomAreaCollection), typeof(MainPageViewModel), new PropertyMetadata(new dbiCustomAreaCollection(), SchedulePropertyChanged));
        public static readonly DependencyProperty LinksProperty = DependencyProperty.Register("Links", typeof(dbiLinkItemCollection), typeof(MainPageViewModel), new PropertyMetadata(new dbiLinkItemCollection(), SchedulePropertyChanged));

        /// <summary>
        /// Index into Schedules; the removal and combo handlers read
        /// Schedules[SelectedSchedule].Start.Date as the current day.
        /// </summary>
        public static readonly DependencyProperty SelectedScheduleProperty = DependencyProperty.Register("SelectedSchedule", typeof(int), typeof(MainPageViewModel), new PropertyMetadata(0, SchedulePropertyChanged));

        /// <summary>
        /// Starts at -1 (no selection) and is set to 0 once the five days are loaded.
        /// </summary>
        public static readonly DependencyProperty ComboDOWSelectedIndexProperty = DependencyProperty.Register("ComboDOWSelectedIndex", typeof(int), typeof(MainPageViewModel), new PropertyMetadata(-1, SchedulePropertyChanged));
        #endregion

        #region Constructor
        /// <summary>
        /// Order matters: LoadCustomAreas iterates Schedules, so LoadScheduleObjects must run
        /// first.
        /// </summary>
        public MainPageViewModel()
        {
            // Replaces the shared default instances, so each view model fills its own collections
            // and the change callback raises PropertyChanged for each.
            ScheduleItems = new dbiListItemCollection();
            Schedules = new dbiScheduleObjectCollection();
            ListColumns = new dbiColumnItemCollection();
            CustomAreas = new dbiCustomAreaCollection();
            Links = new dbiLinkItemCollection();
            LoadListColumns();
            LoadScheduleObjects();


            LoadScheduleItems();
            LoadCustomAreas();
        }
        #endregion

        // Raise the PropertyChanged event
        protected void NotifyPropertyChanged(string propertyName)
        {
            // With no subscribers the event is null, so the check keeps the call from throwing.
            if (null != PropertyChanged)
            {
                PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
            }
        }

        #region variables to expose dependency properties to XAML
        public dbiListItemCollection ScheduleItems
        {
            get { return (dbiListItemCollection)GetValue(ScheduleItemsProperty); }
            set { SetValue(ScheduleItemsProperty, value); }
        }

        public dbiScheduleObjectCollection Schedules
        {
            get { return (dbiScheduleObjectCollection)GetValue(SchedulesProperty); }
            set { SetValue(SchedulesProperty, value); }
        }

        public dbiColumnItemCollection ListColumns
        {
            get { return (dbiColumnItemCollection)GetValue(ListColumnsProperty); }
            set { SetValue(ListColumnsProperty, value); }
        }

        public dbiCustomAreaCollection CustomAreas
        {
            get { return (dbiCustomAreaCollection)GetValue(CustomAreasProperty); }
            set { SetValue(CustomAreasProperty, value); }
        }

        public dbiLinkItemCollection Links
        {
            get { return (dbiLinkItemCollection)GetValue(LinksProperty); }
            set { SetValue(LinksProperty, value); }
        }

        public int SelectedSchedule
        {
            get { return (int)GetValue(SelectedScheduleProperty); }
            set { SetValue(SelectedScheduleProperty, value); }
        }

        public int ComboDOWSelectedIndex
        {
            get { return (int)GetValue(ComboDOWSelectedIndexProperty); }
            set { SetValue(ComboDOWSelectedIndexProperty, value); }
        }

        /// <summary>
        /// Day names in the same order as the five schedule objects, so a combo index is also an
        /// index into Schedules.
        /// </summary>
        private List<string> _DaysOfTheWeek = new List<string>();
        public List<string> DaysOfTheWeek
        {
            get { return _DaysOfTheWeek; }
            set { _DaysOfTheWeek = value; }
        }
        #endregion

        #region DPC Event
        /// <summary>
        /// Maps each registered property back to its CLR name; a property not listed here raises no
        /// notification.
        /// </summary>
        private static void SchedulePropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            MainPageViewModel vm = (MainPageViewModel)d;

            if (e.Property == ScheduleItemsProperty) { vm.NotifyPropertyChanged("ScheduleItems"); }
            if (e.Property == SchedulesProperty) { vm.NotifyPropertyChanged("Schedules"); }
            if (e.Property == ListColumnsProperty) { vm.NotifyPropertyChanged("ListColumns"); }
            if (e.Property == CustomAreasProperty) { vm.NotifyPropertyChanged("CustomAreas"); }
            if (e.Property == LinksProperty) { vm.NotifyPropertyChanged("Links"); }
            if (e.Property == SelectedScheduleProperty) { vm.NotifyPropertyChanged("SelectedSchedule"); }
            if (e.Property == ComboDOWSelectedIndexProperty) { vm.NotifyPropertyChanged("ComboDOWSelectedIndex"); }
        }
        #endregion

        #region Events
        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Numbers new bars in insertion order across all rows ("TimeBar 1", "TimeBar 2", ...),
        /// then re-totals the row the bar landed under.
        /// </summary>
        public void AfterTimeBarInserted(object sender, AfterTimeBarInsertedEventArgs e)
        {
            _timeBarCountr++;
            e.TimeBarItem.Text = "TimeBar " + _timeBarCountr.ToString();
            // Bars sit on sub-resource rows, so Parent is the resource row whose total cell is
            // refreshed for the selected day.
            updateHoursCommitted(e.ListItem.Parent, this.Schedules[this.SelectedSchedule].Start.Date);
        }

        public void AfterTimeBarSized(object sender, AfterTimeBarSizedEventArgs e)
        {
            updateHoursCommitted(e.ListItem.Parent, this.Schedules[this.SelectedSchedule].Start.Date);
        }

        public void AfterTimeBarMoved(object sender, AfterTimeBarMovedEventArgs e)
        {
            // Only when the bar landed on a row are both the source and target resources
            // re-totalled; a move with no target row updates nothing.
            if (e.ListItemTo != null)
            {
                updateHoursCommitted(e.ListItemFrom.Parent, this.Schedules[this.SelectedSchedule].Start.Date);
                updateHoursCommitted(e.ListItemTo.Parent, this.Schedules[this.SelectedSchedule].Start.Date);
            }
        }

        public void AfterTimeBarRemoved(object sender, AfterTimeBarRemovedEventArgs e)
        {
            // As for the other bar edits, the date comes from the currently selected schedule.
            updateHoursCommitted(e.ListItem.Parent, this.Schedules[this.SelectedSchedule].Start.Date);
        }


        /// <summary>
        /// Counter behind the "TimeBar n" labels; it is never reset or decremented, so numbers are
        /// not reused after removals.
        /// </summary>
        int _timeBarCountr = 0;

        /// <summary>
        /// Combo index becomes SelectedSchedule, then every resource's total is recomputed for that
        /// day, e.g. index 2 shows Wednesday's hours.
        /// </summary>
        public void comboBoxDayOfWeek_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            ComboBox cmb = (ComboBox)sender;
            this.SelectedSchedule = cmb.SelectedIndex;
            foreach (dbiListItem resource in this.ScheduleItems)
            {
                updateHoursCommitted(resource, this.Schedules[this.SelectedSchedule].Start.Date);
            }
        }
        #endregion

        #region ButtonClick
        /// <summary>
        /// New resources go to the top with a "0.00" total cell and no sub-resources, matching the
        /// layout built in LoadScheduleItems.
        /// </summary>
        public void AddResource(object sender, RoutedEventArgs e)
        {
            dbiListItem li = new dbiListItem("New Resource");
            dbiListCell lic = new dbiListCell("0.00", 0);
            li.Cells.Add(lic);
            li.ReadOnly = true;
            this.ScheduleItems.Insert(0, li);
        }
        /// <summary>
        /// Removes the top resource, including its sub-resources and their bars; it does nothing
        /// when the list is empty.
        /// </summary>
        public void RemoveResource(object sender, RoutedEventArgs e)
        {
            if (this.ScheduleItems.Count > 0)
            {
                dbiListItem li = this.ScheduleItems[0];
                this.ScheduleItems.Remove(li);
            }
        }
        /// <summary>
        /// Always targets the first resource and expands it so the added row is visible.
        /// </summary>
        public void AddSubResource(object sender, RoutedEventArgs e)
        {
            if (this.ScheduleItems.Count > 0)
            {
                dbiListItem parent = this.ScheduleItems[0];
                dbiListItem li = new dbiListItem("New Sub-Resource");
                parent.Items.Add(li);
                parent.Expand();
            }
        }
        /// <summary>
        /// Removes the most recently added sub-resource of the first resource, only if it has any.
        /// </summary>
        public void RemoveSubResource(object sender, RoutedEventArgs e)
        {
            if (this.ScheduleItems.Count > 0)
            {
                if (this.ScheduleItems[0].Items.Count > 0)
                {
                    dbiListItem li2Remove = this.ScheduleItems[0].Items[this.ScheduleItems[0].Items.Count - 1];
                    this.ScheduleItems[0].Items.Remove(li2Remove);
                }
            }
        }
        /// <summary>
        /// Adds one note per schedule, at 06:00 of each day, to the first resource, but only when
        /// that resource has no notes yet.
        /// </summary>
        public void AddNote(object sender, RoutedEventArgs e)
        {
            if (this.ScheduleItems.Count > 0)
            {
                if (this.ScheduleItems[0].Notes.Count == 0)
                {
                    foreach (dbiScheduleObject soBuffer in this.Schedules)
                    {
                        dbiScheduleNote note = new dbiScheduleNote();
                        note.NoteTime = soBuffer.Start.AddHours(6.0);
                        note.Text = "New Note " + soBuffer.Start.DayOfWeek.ToString();
                        note.Locked = false;
                        this.ScheduleItems[0].Notes.Add(note);
                    }
                }
                else
                {
                    MessageBox.Show("Please Remove Note before selecting to Add a Note.", "dbiScheduleSL MVVM Sample", MessageBoxButton.OK);
                }
            }
        }
        /// <summary>
        /// Clears every note of the first resource at once, matching AddNote, which adds them as a
        /// full set.
        /// </summary>
        public void RemoveNote(object sender, RoutedEventArgs e)
        {
            if (this.ScheduleItems.Count > 0)
            {
                if (this.ScheduleItems[0].Notes.Count > 0)
                {
                    this.ScheduleItems[0].Notes.Clear();
                }
                else
                {
                    MessageBox.Show("Please Add a Note before selecting to Remove a Note.", "dbiScheduleSL MVVM Sample", MessageBoxButton.OK);
                }
            }
        }
        /// <summary>
        /// Adds a 14:00 guideline to every day; repeated clicks add further lines at the same time,
        /// since nothing checks for existing ones.
        /// </summary>
        public void AddGuideline(object sender, RoutedEventArgs e)
        {
            foreach (dbiScheduleObject so in this.Schedules)
            {
                dbiGuideLine gl = new dbiGuideLine();
                gl.LineTime = so.Start.AddHours(14.0);
                so.GuideLines.Add(gl);
            }

        }
        /// <summary>
        /// Clears all guidelines on every day, not only those added here.
        /// </summary>
        public void RemoveGuideline(object sender, RoutedEventArgs e)
        {
            foreach (dbiScheduleObject so in this.Schedules)
            {
                so.GuideLines.Clear();
            }
        }
        #endregion

        #region Methods
        /// <summary>
        /// Column 0 holds the description and column 1 the hours; updateHoursCommitted writes into
        /// Cells[1] to fill that second column.
        /// </summary>
        void LoadListColumns()
        {
            this.ListColumns.Add(new dbiColumnItem("Description", 180));
            this.ListColumns.Add(new dbiColumnItem("Hours Committed"));
            this.ListColumns[1].ListTextAlign = enumAlignment.Center;
            this.ListColumns[1].TextAlign = enumAlignment.Center;

        }
        /// <summary>
        /// Each schedule covers one whole day from midnight, Monday through Friday of the current
        /// week.
        /// </summary>
        void LoadScheduleObjects()
        {//Load 5 days
            DateTime firstMonday = getFirstMonday();
            for (int i = 0; i < 5; i++)
            {
                dbiScheduleObject so = new dbiScheduleObject();
                so.Start = firstMonday.AddDays(i);
                so.End = firstMonday.AddDays(i).AddHours(24.0);
                this.Schedules.Add(so);
            }
            // Names are added in the same Monday-to-Friday order as the schedules above.
            this.DaysOfTheWeek.Add("Monday");
            this.DaysOfTheWeek.Add("Tuesday");
            this.DaysOfTheWeek.Add("Wednesday");
            this.DaysOfTheWeek.Add("Thursday");
            this.DaysOfTheWeek.Add("Friday");
            this.ComboDOWSelectedIndex = 0;
        }
        /// <summary>
        /// Builds five identical resources, each with a "0.00" hours cell, read-only, with three
        /// sub-resources.
        /// </summary>
        void LoadScheduleItems()
        {
            #region Resource 1
            dbiListItem li1 = new dbiListItem("Resource 1");
            dbiListCell lic1 = new dbiListCell("0.00", 0);
            li1.Cells.Add(lic1);
            li1.ReadOnly = true;
            li1.ExpandAll();
            dbiListItem li1Sub1 = new dbiListItem("Sub-Resource 1-1");
            dbiListItem li1Sub2 = new dbiListItem("Sub-Resource 1-2");
            dbiListItem li1Sub3 = new dbiListItem("Sub-Resource 1-3");
            li1.Items.Add(li1Sub1);
            li1.Items.Add(li1Sub2);
            li1.Items.Add(li1Sub3);
            this.ScheduleItems.Add(li1);
            #endregion

            #region Resource 2
            dbiListItem li2 = new dbiListItem("Resource 2");
            dbiListCell lic2 = new dbiListCell("0.00", 0);
            li2.Cells.Add(lic2);
            li2.ReadOnly = true;
            li2.ExpandAll();
            dbiListItem li2Sub1 = new dbiListItem("Sub-Resource 2-1");
            dbiListItem li2Sub2 = new dbiListItem("Sub-Resource 2-2");
            dbiListItem li2Sub3 = new dbiListItem("Sub-Resource 2-3");
            li2.Items.Add(li2Sub1);
            li2.Items.Add(li2Sub2);
            li2.Items.Add(li2Sub3);
            this.ScheduleItems.Add(li2);
            #endregion

            #region Resource 3
            dbiListItem li3 = new dbiListItem("Resource 3");
            dbiListCell lic3 = new dbiListCell("0.00", 0);
            li3.Cells.Add(lic3);
            li3.ReadOnly = true;
            li3.ExpandAll();
            dbiListItem li3Sub1 = new dbiListItem("Sub-Resource 3-1");
            dbiListItem li3Sub2 = new dbiListItem("Sub-Resource 3-2");
            dbiListItem li3Sub3 = new dbiListItem("Sub-Resource 3-3");
            li3.Items.Add(li3Sub1);
            li3.Items.Add(li3Sub2);
            li3.Items.Add(li3Sub3);
            this.ScheduleItems.Add(li3);
            #endregion

            #region Resource 4
            dbiListItem li4 = new dbiListItem("Resource 4");
            dbiListCell lic4 = new dbiListCell("0.00", 0);
            li4.Cells.Add(lic4);
            li4.ReadOnly = true;
            li4.ExpandAll();
            dbiListItem li4Sub1 = new dbiListItem("Sub-Resource 4-1");
            dbiListItem li4Sub2 = new dbiListItem("Sub-Resource 4-2");
            dbiListItem li4Sub3 = new dbiListItem("Sub-Resource 4-3");
            li4.Items.Add(li4Sub1);
            li4.Items.Add(li4Sub2);
            li4.Items.Add(li4Sub3);
            this.ScheduleItems.Add(li4);
            #endregion

            #region Resource 5
            dbiListItem li5 = new dbiListItem("Resource 5");
            dbiListCell lic5 = new dbiListCell("0.00", 0);
            li5.Cells.Add(lic5);
            li5.ReadOnly = true;
            li5.ExpandAll();
            dbiListItem li5Sub1 = new dbiListItem("Sub-Resource 5-1");
            dbiListItem li5Sub2 = new dbiListItem("Sub-Resource 5-2");
            dbiListItem li5Sub3 = new dbiListItem("Sub-Resource 5-3");
            li5.Items.Add(li5Sub1);
            li5.Items.Add(li5Sub2);
            li5.Items.Add(li5Sub3);
            this.ScheduleItems.Add(li5);
            #endregion
        }

        /// <summary>
        /// Marks 12:00 to 13:00 of each schedule day as a dead zone, one area per day.
        /// </summary>
        void LoadCustomAreas()
        {
            foreach (dbiScheduleObject so in this.Schedules)
            {
                dbiCustomArea ca = new dbiCustomArea();
                ca.Start = so.Start.AddHours(12.0);
                ca.End = so.Start.AddHours(13.0);
                ca.DeadZone = true;
                this.CustomAreas.Add(ca);
            }
        }

        /// <summary>
        /// Steps back from today one day at a time until it reaches Monday, e.g. Thursday goes back
        /// three days, Sunday six, and Monday returns today; the time part stays midnight.
        /// </summary>
        DateTime getFirstMonday()
        {
            DateTime firstMonday = DateTime.Today;
            DayOfWeek dow = firstMonday.DayOfWeek;
            while (dow != DayOfWeek.Monday)
            {
                firstMonday = firstMonday.AddDays(-1.0);
                dow = firstMonday.DayOfWeek;
            }
            return firstMonday;
        }
        /// <summary>
        /// Sums minutes of all sub-resource bars that start on the given date, then writes hours
        /// with two decimals. Bars at 09:00–10:30 and 13:00–14:00 give 90 + 60 = 150 minutes, shown
        /// as "2.50". The resource's own bars are not counted.
        /// </summary>
        void updateHoursCommitted(dbiListItem Resource2Update, DateTime dateOfScheduleObject)
        {
            double totalMins = 0.0;
            foreach (dbiListItem subResource in Resource2Update.Items)
            {
                foreach (dbiTimeBarItem tbi in subResource.TimeBars)
                {
                    // Matching is by start date only, so a bar crossing midnight counts entirely
                    // toward its start day.
                    if (tbi.Start.Date == dateOfScheduleObject)
                    {
                        totalMins += (tbi.End - tbi.Start).TotalMinutes;
                    }
                }
            }
            // The "#0.00" format always shows at least one integer digit, so zero minutes displays
            // as "0.00".
            Resource2Update.Cells[1].Text = (totalMins / 60).ToString("#0.00");
        }
        #endregion
    }
}
