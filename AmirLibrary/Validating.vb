Namespace AmirValidation

    ''' <summary>
    ''' Reads values that may come from the database (DBNull) or be missing (Nothing) and cleans
    ''' the text the user types.
    ''' </summary>
    Public Module Validating

        Public Function GetNumericValue(ByVal Value As Object, ByVal DefaultValue As Decimal) As Decimal
            If Value Is Nothing OrElse IsDBNull(Value) OrElse Not IsNumeric(Value) Then Return DefaultValue
            Return CDec(Value)
        End Function

        Public Function GetStringValue(ByVal Value As Object, ByVal DefaultValue As String) As String
            If Value Is Nothing OrElse IsDBNull(Value) Then Return DefaultValue
            Return Value.ToString
        End Function

        Public Function GetBooleanValue(ByVal Value As Object, ByVal DefaultValue As Boolean) As Boolean
            If Value Is Nothing OrElse IsDBNull(Value) Then Return DefaultValue
            Try
                Return CBool(Value)
            Catch
                Return DefaultValue
            End Try
        End Function

        ''' <summary>Runs of blanks inside the text become one blank.</summary>
        Public Function GetRemoveExtraBlank(ByVal Text As String) As String
            If Text Is Nothing Then Return ""
            Return Text_RegEx.Replace(Text, " ")
        End Function
        Private ReadOnly Text_RegEx As New System.Text.RegularExpressions.Regex(" {2,}")

        ' Persian and Arabic keyboards give different letters for Yeh and Kaf. A search tries the
        ' text with both letters Persian or Arabic, or with only one of the two changed.
        Private Const FaYeh As Char = ChrW(&H6CC), ArYeh As Char = ChrW(&H64A), FaKaf As Char = ChrW(&H6A9), ArKaf As Char = ChrW(&H643)

        Public Function GetFarsi(ByVal Text As String) As String
            Return GetFarsi2(GetFarsi3(Text))
        End Function

        ''' <summary>Only Yeh is made Persian.</summary>
        Public Function GetFarsi2(ByVal Text As String) As String
            Return GetStringValue(Text, "").Replace(ArYeh, FaYeh)
        End Function

        ''' <summary>Only Kaf is made Persian.</summary>
        Public Function GetFarsi3(ByVal Text As String) As String
            Return GetStringValue(Text, "").Replace(ArKaf, FaKaf)
        End Function

        Public Function GetArabic(ByVal Text As String) As String
            Return GetArabic2(GetArabic3(Text))
        End Function

        ''' <summary>Only Yeh is made Arabic.</summary>
        Public Function GetArabic2(ByVal Text As String) As String
            Return GetStringValue(Text, "").Replace(FaYeh, ArYeh)
        End Function

        ''' <summary>Only Kaf is made Arabic.</summary>
        Public Function GetArabic3(ByVal Text As String) As String
            Return GetStringValue(Text, "").Replace(FaKaf, ArKaf)
        End Function

    End Module

End Namespace
