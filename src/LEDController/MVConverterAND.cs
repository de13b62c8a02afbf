/*
 * Computes a logical AND of the first two values of a MultiBinding; ConvertBack throws, so only
 * one-way binding works.
 */
using System;
using System.Globalization;
using System.Windows.Data;

namespace LEDController
{
    public class MVConverterAND : IMultiValueConverter
    {
        public object Convert(object[] values, Type targetType,
                              object parameter, CultureInfo culture)
        {
            // Anything not bool in either slot, such as an unset binding value, gives false
            // instead of an exception; values after the second are ignored.
            if (!(values[0] is bool) || !(values[1] is bool)) return false;
            else return (bool)values[0] && (bool)values[1];
        }

        public object[] ConvertBack(object value, Type[] targetTypes,
                                    object parameter, CultureInfo culture)
        {
            throw new NotSupportedException();
        }
    }
}
