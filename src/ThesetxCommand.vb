'!ScriptName="Thesetx"
Imports System

''' <summary>
''' Rhino command "setx" that runs the SetPt command restricted to the X coordinate in world
''' alignment, so objects move only along X to a point the user picks.
''' </summary>
Public Class ThesetxCommand
    Inherits RMA.Rhino.MRhinoScriptCommand

    Public Overrides Function CommandUUID() As System.Guid
        Return New System.Guid("{cff16c5b-6036-4560-b95b-cbb83f0b5eb0}")
    End Function

    Public Overrides Function EnglishCommandName() As String
        ' Command-line name of this command.
        Return "setx"
    End Function

    ''' <summary>
    ''' Returns success regardless of what happens inside the script.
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
        ' Turns off osnap projection and keeps the previous state in Osetting, so snapped points
        ' keep their own X value.
        strScript = strScript & "Osetting = Rhino.ProjectOsnaps(false)" & vbCrLf
        ' _pause lets the user pick the objects and then the target point. Only X is set, and the
        ' originals are moved, not copied.
        strScript = strScript & "Rhino.Command ""_-setpt _pause _xset=yes _yset=no _zset=no _alignment=world _copy=no"", vbfalse" & vbCrLf
        ' Projection is turned back on only if it had been on before.
        strScript = strScript & "If Osetting then " & vbCrLf
        strScript = strScript & "Rhino.ProjectOsnaps(True)" & vbCrLf
        strScript = strScript & "End If" & vbCrLf
        strScript = strScript & "End Sub" & vbCrLf

        strScript = strScript & ")"
        '/// end code section

        RMA.Rhino.RhUtil.RhinoApp().RunScript(strScript, 0)
        Return RMA.Rhino.IRhinoCommand.result.success
    End Function
End Class
