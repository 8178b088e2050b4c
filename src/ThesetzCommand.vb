'!ScriptName="setz"
Imports System

''' <summary>
''' Rhino command "setz" that runs SetPt limited to the Z coordinate, in world alignment, on objects
''' the user picks interactively.
''' </summary>
Public Class ThesetzCommand
    Inherits RMA.Rhino.MRhinoScriptCommand

    Public Overrides Function CommandUUID() As System.Guid
        Return New System.Guid("{66782ad6-31a4-497b-9aed-3264bd5b7c92}")
    End Function

    Public Overrides Function EnglishCommandName() As String
        ' Command-line name of this command.
        Return "setz"
    End Function

    ''' <summary>
    ''' Success is reported regardless of what the user does in the script.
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
        ' Saves the current osnap projection state and switches projection off while SetPt runs.
        strScript = strScript & "Osetting = Rhino.ProjectOsnaps(false)" & vbCrLf
        ' _pause gives control to the user for object and point picks. Only Z changes, and the
        ' originals are moved, not copied.
        strScript = strScript & "Rhino.Command ""_-setpt _pause _zset=yes _yset=no _xset=no _alignment=world _copy=no"", vbfalse" & vbCrLf
        ' Turns projection back on only if it was on beforehand.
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
