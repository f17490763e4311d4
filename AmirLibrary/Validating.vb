Namespace AmirValidation

    ''' <summary>
    ''' Reads values that may come from the database (DBNull) or be missing (Nothing) and cleans
    ''' the text the user types.
    ''' </summary>
    Public Module Validating

        Public Function GetNumericValue(ByVal Value As Object, Optional ByVal DefaultValue As Decimal = 0) As Decimal
            If Value Is Nothing OrElse IsDBNull(Value) OrElse Not IsNumeric(Value) Then Return DefaultValue
            Return CDec(Value)
        End Function

        Public Function GetStringValue(ByVal Value As Object, Optional ByVal DefaultValue As String = "") As String
            If Value Is Nothing OrElse IsDBNull(Value) Then Return DefaultValue
            Return Value.ToString
        End Function

        Public Function GetBooleanValue(ByVal Value As Object, Optional ByVal DefaultValue As Boolean = False) As Boolean
            If Value Is Nothing OrElse IsDBNull(Value) Then Return DefaultValue
            Try
                Return CBool(Value)
            Catch
                Return DefaultValue
            End Try
        End Function

        Public Function GetRemoveExtraBlank(ByVal Text As String) As String
            Return Text.RemoveExtraBlank
        End Function

        Public Function GetFarsi(ByVal Text As String) As String
            Return Text.ToFarsi
        End Function

        Public Function GetFarsi2(ByVal Text As String) As String
            Return Text.ToFarsi2
        End Function

        Public Function GetFarsi3(ByVal Text As String) As String
            Return Text.ToFarsi3
        End Function

        Public Function GetArabic(ByVal Text As String) As String
            Return Text.ToArabic
        End Function

        Public Function GetArabic2(ByVal Text As String) As String
            Return Text.ToArabic2
        End Function

        Public Function GetArabic3(ByVal Text As String) As String
            Return Text.ToArabic3
        End Function

    End Module

    ''' <summary>
    ''' The same text helpers as extensions of String. Persian and Arabic keyboards give different
    ''' letters for Yeh and Kaf, so a search tries the text with both letters Persian or Arabic
    ''' (ToFarsi, ToArabic), with only Yeh changed (…2) or with only Kaf changed (…3).
    ''' </summary>
    Public Module Extending

        Private Const FaYeh As Char = ChrW(&H6CC), ArYeh As Char = ChrW(&H64A), FaKaf As Char = ChrW(&H6A9), ArKaf As Char = ChrW(&H643)

        ''' <summary>Runs of blanks inside the text become one blank.</summary>
        <Runtime.CompilerServices.Extension>
        Public Function RemoveExtraBlank(ByVal Text As String) As String
            Return Text_RegEx.Replace(If(Text, ""), " ")
        End Function
        Private ReadOnly Text_RegEx As New System.Text.RegularExpressions.Regex(" {2,}")

        <Runtime.CompilerServices.Extension>
        Public Function ToFarsi(ByVal Text As String) As String
            Return Text.ToFarsi2.ToFarsi3
        End Function

        <Runtime.CompilerServices.Extension>
        Public Function ToFarsi2(ByVal Text As String) As String
            Return If(Text, "").Replace(ArYeh, FaYeh)
        End Function

        <Runtime.CompilerServices.Extension>
        Public Function ToFarsi3(ByVal Text As String) As String
            Return If(Text, "").Replace(ArKaf, FaKaf)
        End Function

        <Runtime.CompilerServices.Extension>
        Public Function ToArabic(ByVal Text As String) As String
            Return Text.ToArabic2.ToArabic3
        End Function

        <Runtime.CompilerServices.Extension>
        Public Function ToArabic2(ByVal Text As String) As String
            Return If(Text, "").Replace(FaYeh, ArYeh)
        End Function

        <Runtime.CompilerServices.Extension>
        Public Function ToArabic3(ByVal Text As String) As String
            Return If(Text, "").Replace(FaKaf, ArKaf)
        End Function

    End Module

End Namespace
