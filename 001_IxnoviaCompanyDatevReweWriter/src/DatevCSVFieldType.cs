/*
 * CSV field formats: text, header and booking dates, numbers, booleans, and decimals with two,
 * four or six places.
 */
namespace Ixnovia.Company.Datev.Rewe.Writer
{
    internal enum DatevCSVFieldType
    {
        Text = 0,
        HeaderDate = 1,
        Date = 2,
        BookingDate = 4,
        Number = 5,
        Decimal_2DPs = 6,
        Decimal_4DPs = 7,
        Decimal_6DPs = 8,
        Boolean = 9,
    }
}
