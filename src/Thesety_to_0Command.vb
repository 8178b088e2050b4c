'!ScriptName="sety_to_0"
Imports System

''' <summary>
''' Rhino command that runs SetPt with only Y enabled in world alignment, passing 0 as the location
''' input once the user has picked objects.
''' </summary>
Public Class Thesety_to_0Command
    Inherits RMA.Rhino.MRhinoScriptCommand

    Public Overrides Function CommandUUID() As System.Guid
        ' Fixed identifier for this command, which needs to stay constant.
        Return New System.Guid("{4458d77f-4c59-484f-8658-1cd11f0f74f2}")
    End Function

    Public Overrides Function EnglishCommandName() As String
        Return "sety_to_0"
    End Function

    ''' <summary>
    ''' Always returns success after handing off the script.
    ''' </summary>
    Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result
        LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
        '/// section for code
        Dim strScript As String
        strScript = "! -_RunScript (" & vbCrLf

        strScript = strScript & "Option Explicit" & vbCrLf
        strScript = strScript & "'Script written by melsatix jalvelin" & vbCrLf
        strScript = strScript & "Call Main()" & vbCrLf
        strScript = strScript & "Sub Main()" & vbCrLf
        strScript = strScript & "Dim Osetting" & vbCrLf
        ' Turns osnap projection off and remembers whether it had been on.
        strScript = strScript & "Osetting = Rhino.ProjectOsnaps(false)" & vbCrLf
        ' _pause lets the user select the objects, and the trailing "0" then answers the location
        ' prompt. Only Y is set and no copy is made.
        strScript = strScript & "Rhino.Command ""_-setpt _pause _yset=yes _zset=no _xset=no _alignment=world _copy=no 0"", vbfalse" & vbCrLf
        ' Restores projection only when the saved value is true.
        strScript = strScript & "If Osetting then " & vbCrLf
        strScript = strScript & "Rhino.ProjectOsnaps(True)" & vbCrLf
        strScript = strScript & "End If" & vbCrLf
        strScript = strScript & "end sub" & vbCrLf

        strScript = strScript & ")"
        '/// end code section

        RMA.Rhino.RhUtil.RhinoApp().RunScript(strScript, 0)
        Return RMA.Rhino.IRhinoCommand.result.success
    End Function
End Class
