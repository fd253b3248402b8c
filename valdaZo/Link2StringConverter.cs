/*
 * Value converter for display bindings that turns a link item into text naming the source bar's
 * weekday and the two linked bars, e.g. "Monday ... TimeBar 1 to TimeBar 2".
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.Windows.Data;
using System.Globalization;
using Dbi.SLControl.dbiSchedule;

namespace valdaZo
{
    public class Link2StringConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            string sReturn = "";
            if (value != null)
            {
                // Exact type match: null, other types, and subclasses of dbiLinkItem all produce
                // an empty string.
                if (value.GetType() == typeof(dbiLinkItem))
                {
                    dbiLinkItem linkItem = (dbiLinkItem)value;
                    sReturn = linkItem.TimeBarFrom.Start.DayOfWeek + " ... " + linkItem.TimeBarFrom.Text + " to " + linkItem.TimeBarTo.Text;

                }
            }
            return sReturn;
        }

        /// <summary>
        /// One-way only; edited text is never turned back into a link.
        /// </summary>
        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            return null;
        }
    }
}
