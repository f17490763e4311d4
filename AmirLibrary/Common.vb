''' <summary>
''' Common.Common is a class in a class, not a namespace, so files that also import another
''' library's Common namespace still find it.
''' </summary>
Public NotInheritable Class Common

    Public NotInheritable Class Common

        ''' <summary>Switches typing to an installed English keyboard; without one nothing changes.</summary>
        Public Shared Sub Set_Application_CurrentLanguageToEnglish()
            Set_InputLanguage("en")
        End Sub

        ''' <summary>Switches typing to an installed Persian keyboard; without one nothing changes.</summary>
        Public Shared Sub Set_Application_CurrentLanguageToFarsi()
            Set_InputLanguage("fa")
        End Sub

        Private Shared Sub Set_InputLanguage(ByVal LanguageName As String)
            For Each lang As InputLanguage In InputLanguage.InstalledInputLanguages
                If lang.Culture.TwoLetterISOLanguageName = LanguageName Then
                    InputLanguage.CurrentInputLanguage = lang
                    Exit Sub
                End If
            Next
        End Sub

    End Class

End Class
