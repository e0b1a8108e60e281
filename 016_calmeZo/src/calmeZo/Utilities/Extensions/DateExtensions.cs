using System;

namespace calmeZo.Utilities.Extensions
{
    /// <summary>
    /// Business days here means Monday to Friday. Holidays are not considered.
    /// </summary>
    public static class DateExtensions
    {
        /// <summary>
        /// A weekend start is moved to Monday, and that move uses up one of the days. Example:
        /// Friday plus 1 gives 0 weeks and 1 left over. Friday (5) + 1 &gt; 5, so 2 more are added
        /// and the result is Monday.
        /// </summary>
        public static DateTime AddBusinessDays(this DateTime startDate, int days)
        {
            // Only forward counting is supported. A negative count throws.
            if (days < 0)
                throw new ArgumentException("Days to add cannot be less than zero.");

            if (days == 0)
                return startDate;

            switch (startDate.DayOfWeek)
            {
                case DayOfWeek.Saturday:
                    startDate = startDate.AddDays(2);
                    days--;
                    break;

                case DayOfWeek.Sunday:
                    startDate = startDate.AddDays(1);
                    days--;
                    break;
            }

            var nWeekDays = Math.Floor((double)days / 5);
            var leftOverDays = Math.Floor((decimal)(days % 5));
            // If the leftover days would pass Friday, the weekend in between is skipped by adding
            // 2.
            if ((int)startDate.DayOfWeek + leftOverDays > (int)DayOfWeek.Friday)
                leftOverDays += 2;
            var nDaysToAdd = nWeekDays * 7 + (double)leftOverDays;

            return startDate.AddDays(nDaysToAdd);
        }

        /// <summary>
        /// Argument order doesn't matter, because the dates are swapped so the earlier one comes
        /// first.
        /// </summary>
        public static int BusinessDaysUntil(this DateTime startDate, DateTime endDate)
        {
            if (startDate > endDate)
            {
                var swap = endDate;
                endDate = startDate;
                startDate = swap;
            }

            // TimeSpan.Days drops partial days, so the time of day only counts once it makes up a
            // whole day.
            var fullDays = (endDate - startDate).Days;

            // -- Get the weeks difference
            var days = fullDays;
            var weeks = (days / 7);

            // -- Total Days minus weeks multiplied by 7 
            // -- to get the left days
            if (days > (weeks * 7))
            {
                var start = startDate.DayOfWeek;
                var end = endDate.DayOfWeek;

                // Adding 7 lets the end day be compared past the week boundary, so a weekend
                // crossed inside the leftover part can be subtracted.
                if (start > end)
                    end = end + 7;

                if (start <= DayOfWeek.Saturday)
                {
                    if (end > DayOfWeek.Saturday)
                        days = days - 2;
                    else if (end == DayOfWeek.Saturday)
                        days = days - 1;
                }
            }

            // -- Days
            days = days - (weeks * 2);

            return days;
        }
    }
}
