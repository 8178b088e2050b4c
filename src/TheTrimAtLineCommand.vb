' Registers a Rhino command that runs an embedded RhinoScript to trim curves with a line the user
' draws. The script draws a line by picking its midpoint and one end. If exactly one object was
' created, it selects that line as the cutting object, runs _Trim so the user can pick the parts
' to remove, then deletes the line.
Imports RMA.OpenNURBS
Imports RMA.Rhino
Imports RMA.Collections

Public Class TheTrimAtLineCommand
    Inherits RMA.Rhino.MRhinoScriptCommand
    Public Overrides Function CommandUUID() As Guid
        Return New Guid("{18a30ffc-cd59-43e6-b64a-61eb7f2f2fc7}")
    End Function

    Public Overrides Function EnglishCommandName() As String
        Return "TrimAtLine"
    End Function

    Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result
        LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
        Dim script As String = "! -_RunScript (" & vbCrLf
        script &= "Option Explicit" & vbCrLf
        ' The top-level call can come before Sub TrimAtLine because VBScript reads procedures
        ' before running statements.
        script &= "TrimAtLine" & vbCrLf
        script &= "Sub TrimAtLine" & vbCrLf
        script &= vbTab & "Dim arrObjects, strObject, intResult" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "Rhino.Print ""Draw cutting line""" & vbCrLf
        script &= vbTab & "Rhino.UnselectAllObjects()" & vbCrLf
        ' Clearing the selection first leaves only the new line selected when _Trim starts. The
        ' two _Pause steps wait for the midpoint and end picks, and _Enter ends the command.
        script &= vbTab & "Rhino.Command (""! _Line _BothSides _Pause _Pause _Enter""), vbfalse" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "intResult = Rhino.LastCommandResult" & vbCrLf
        ' LastCommandResult is 0 only when _Line succeeded. UBOUND of 0 means exactly one object
        ' was created, so a cancelled or multi-object result trims nothing.
        script &= vbTab & "If intResult = 0 Then" & vbCrLf
        script &= vbTab & vbTab & "arrObjects = Rhino.LastCreatedObjects" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & vbTab & "If IsArray(arrObjects)And UBOUND(arrObjects)=0 Then" & vbCrLf
        script &= vbTab & vbTab & vbTab & "strObject = arrObjects(0)" & vbCrLf
        script &= vbTab & vbTab & vbTab & "Rhino.SelectObject strObject" & vbCrLf
        ' ApparentIntersections=Yes lets the trim use crossings seen in the view even when curves
        ' do not meet in 3D. _Pause waits for the user's trim picks before the line is deleted.
        script &= vbTab & vbTab & vbTab & "Rhino.Command (""_Trim _ExtendLines=No _ApparentIntersections=Yes _Pause""), vbFalse" & vbCrLf
        script &= vbTab & vbTab & vbTab & "Rhino.DeleteObject (strObject)" & vbCrLf
        script &= vbTab & vbTab & "End If" & vbCrLf
        script &= vbTab & "End If" & vbCrLf
        script &= vbTab & "Rhino.Print ""TrimAtLine was created by Sam Porter - www.toolmaker.example""" & vbCrLf
        script &= "End Sub" & vbCrLf
        script &= ")"
        RhUtil.RhinoApp().RunScript(script, 0)

        ' Reports success even if the line or trim was cancelled.
        Return IRhinoCommand.result.success
    End Function
End Class
