Imports System.IO

''' <summary>
''' Writes the errors the program catches, and the start and end of traced routines, as lines in
''' text files beside the exe (ErrorLog.txt, TraceLog.txt). Both WriteLog forms live here, and
''' TraceLog inherits them, so a file that imports both ErrorLog and TraceLog still finds one
''' WriteLog.
''' </summary>
Public Class ErrorLog

    Public Const ErrorLogFileName As String = "ErrorLog.txt"
    Public Const TraceLogFileName As String = "TraceLog.txt"

    ''' <summary>Appends one error line: time, error number, where it happened and its text.</summary>
    Public Shared Sub WriteLog(ByVal ErrNumber As String, ByVal Location As String, ByVal ErrDescription As String)
        AppendLine(ErrorLogFileName, ErrNumber & vbTab & Location & vbTab & ErrDescription)
    End Sub

    ''' <summary>Appends one trace line: time, the routine and whether it starts or ends.</summary>
    Public Shared Sub WriteLog(ByVal Location As String, ByVal Where_ As TraceLog.RutineLocation)
        AppendLine(TraceLogFileName, Location & vbTab & If(Where_ = TraceLog.RutineLocation.Start, "Start", "End"))
    End Sub

    ''' <summary>A log that cannot be written is left alone: logging never stops the program.</summary>
    Private Shared Sub AppendLine(ByVal FileName As String, ByVal Text As String)
        Try
            SyncLock GetType(ErrorLog)
                File.AppendAllText(Path.Combine(AppFolder, FileName), _
                                   Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & Text & Environment.NewLine)
            End SyncLock
        Catch
        End Try
    End Sub

End Class

''' <summary>The routine trace: TraceLog.WriteLog(Location, RutineLocation.Start / .End).</summary>
Public NotInheritable Class TraceLog
    Inherits ErrorLog

    ''' <summary>Where in the routine the line is written: at its start or at its end (every other name is one of the two).</summary>
    Public Enum RutineLocation
        Start = 0
        Begin = Start
        Bgn = Start
        sbeg = Start
        Beginning = Start
        Beginning_Of_Rutine = Start
        BeginRutine = Start
        RutineBegin = Start
        Enter = Start
        Entering = Start
        Entered = Start
        Entry = Start
        First = Start
        In_ = Start
        InFn = Start
        Main = Start
        Open = Start
        Rutine_Start = Start
        RutineStart = Start
        RutineStarted = Start
        StartOfFunc = Start
        StartOfRutine = Start
        StartRutine = Start
        [End] = 1
        End_ = [End]
        Ends = [End]
        Ending = [End]
        EndOfFunc = [End]
        EndOfRutine = [End]
        End_Of_Rutine = [End]
        EndRutine = [End]
        Eeend = [End]
        Close = [End]
        Exit_ = [End]
        [Exit] = [End]
        ExitSub = [End]
        Final = [End]
        Finish = [End]
        Finished = [End]
        FinishRutine = [End]
        Last = [End]
        Leaving = [End]
        Left = [End]
        Out = [End]
        Out_ = [End]
        OutFn = [End]
        Rutine_End = [End]
        RutineEnd = [End]
        RutineEnded = [End]
        send = [End]
    End Enum

End Class
