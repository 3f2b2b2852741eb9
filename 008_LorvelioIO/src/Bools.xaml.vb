' Turns a boolean binding value into a brush for an LED-style indicator in XAML, lime for true and
' gray for false; converting back is not supported.
Imports System.Windows.Data
Imports System.Windows.Media

Public Class BoolToLedFillConverter
    Implements IValueConverter
#Region "IValueConverter Members"

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        ' CBool maps Nothing to False, so a null binding shows gray.
        Return If(CBool(value), Brushes.Lime, Brushes.Gray)

    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function

#End Region
End Class
