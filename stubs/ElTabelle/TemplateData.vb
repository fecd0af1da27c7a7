' Stands in for the commercial GrapeCity ElTabelle grid: the sheet's column template.
Imports System.ComponentModel
Imports System.Globalization

Namespace GrapeCity.Win.ElTabelle

    ''' <summary>
    ''' The columns of a sheet, one line each: key,header,width,kind. Kinds: Code (typed, 13 digits),
    ''' Text and Num (filled by the program, not entered), Check (a check box).
    ''' </summary>
    <TypeConverter(GetType(TemplateDataConverter))>
    Public Class TemplateData
        Friend ReadOnly mstrColumns() As String

        Public Sub New(ByVal strText As String)
            mstrColumns = strText.Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
        End Sub
    End Class

    ''' <summary>
    ''' Lets a resx hold the template as its plain text.
    ''' </summary>
    Public Class TemplateDataConverter
        Inherits TypeConverter

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
            Return sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
            If TypeOf value Is String Then
                Return New TemplateData(CStr(value))
            End If
            Return MyBase.ConvertFrom(context, culture, value)
        End Function
    End Class

End Namespace
