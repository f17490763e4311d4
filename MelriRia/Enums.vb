Namespace Enums

    ' The designers write Persian under several names; all of them are the same language.
    Public Enum Language
        Persian = 0 : Farsi = 0 : Fa = 0 : Parsi = 0 : Persian_Farsi = 0 : Fa_IR = 0 : Both = 0
        English = 1
        Arabic = 2
    End Enum

    ' My.Settings.AppFormsViewMode: 0 = each form in its own window, 1 = in the main window.
    Public Enum AppFormsViewMode
        Default_Mode = 0
        SDI = 1
    End Enum

End Namespace
