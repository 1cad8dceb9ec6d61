''' <summary>
''' Conversions of grid cells, data columns and typed text: Nothing, DBNull, "" and text that is no
''' number give 0 or "". Text is read with the current culture's decimal separator.
''' </summary>
Public Module RotinasBase
    Public Function TransformaEmDouble(ByVal valor As Object) As Double
        If valor Is Nothing OrElse IsDBNull(valor) Then Return 0
        If TypeOf valor Is String Then
            Dim d As Double
            If Double.TryParse(CStr(valor), Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, d) Then Return d
            Return 0
        End If
        If TypeOf valor Is Boolean Then Return If(CBool(valor), -1, 0)
        Try
            Return Convert.ToDouble(valor)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function TransformaEmLong(ByVal valor As Object) As Long
        Return CLng(Math.Round(TransformaEmDouble(valor)))
    End Function

    Public Function TransformaEmInteiro(ByVal valor As Object) As Integer
        Return CInt(Math.Round(TransformaEmDouble(valor)))
    End Function

    Public Function TransformaEmString(ByVal valor As Object) As String
        If valor Is Nothing OrElse IsDBNull(valor) Then Return ""
        Return valor.ToString()
    End Function
End Module
