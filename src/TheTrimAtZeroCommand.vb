' Registers a Rhino command that runs an embedded RhinoScript for trimming against a line centred
' on the origin. It answers the midpoint prompt of _Line BothSides with 0 and waits for the user
' to pick one end. If exactly one object was created, that line becomes the selected cutting
' object for _Trim. The line is deleted after the user finishes trimming.
Imports RMA.OpenNURBS
Imports RMA.Rhino
Imports RMA.Collections

Public Class TheTrimAtZeroCommand
    Inherits RMA.Rhino.MRhinoScriptCommand
    Public Overrides Function CommandUUID() As Guid
        Return New Guid("{33d0f649-5d0c-4ef1-a406-bc6e7dd47cdf}")
    End Function

    Public Overrides Function EnglishCommandName() As String
        Return "TrimAtZero"
    End Function

    Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result
        LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
        Dim script As String = "! -_RunScript (" & vbCrLf
        script &= "Option Explicit" & vbCrLf
        script &= "Sub TrimAtZero" & vbCrLf
        script &= vbTab & "Dim arrObjects, strObject, intResult" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "'Rhino.Print ""Draw cutting line""" & vbCrLf
        script &= vbTab & "Rhino.UnselectAllObjects()" & vbCrLf
        ' "0" is entered as the midpoint, the origin, so only one _Pause is needed, for the end
        ' point, before _Enter completes the line.
        script &= vbTab & "Rhino.Command (""! _Line _BothSides 0 _Pause _Enter""), vbfalse" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "intResult = Rhino.LastCommandResult" & vbCrLf
        script &= vbTab & "If intResult = 0 Then" & vbCrLf
        script &= vbTab & vbTab & "arrObjects = Rhino.LastCreatedObjects" & vbCrLf
        script &= vbTab & vbCrLf
        ' Trims only when _Line returned 0 and produced exactly one object (UBOUND 0); otherwise
        ' the script skips straight to the print.
        script &= vbTab & vbTab & "If IsArray(arrObjects)And UBOUND(arrObjects)=0 Then" & vbCrLf
        script &= vbTab & vbTab & vbTab & "strObject = arrObjects(0)" & vbCrLf
        script &= vbTab & vbTab & vbTab & "Rhino.SelectObject strObject" & vbCrLf
        ' The preselected line is the cutting object; _Pause waits for the user to pick the pieces
        ' to remove.
        script &= vbTab & vbTab & vbTab & "Rhino.Command (""_Trim _ExtendLines=No _ApparentIntersections=Yes _Pause""), vbFalse" & vbCrLf
        script &= vbTab & vbTab & vbTab & "Rhino.DeleteObject (strObject)" & vbCrLf
        script &= vbTab & vbTab & "End If" & vbCrLf
        script &= vbTab & "End If" & vbCrLf
        script &= vbTab & "Rhino.Print ""TrimAtZero was created by Sam Porter - www.toolmaker.example""" & vbCrLf
        script &= "End Sub" & vbCrLf
        ' Sub TrimAtZero is defined above, and this top-level statement runs it.
        script &= "TrimAtZero" & vbCrLf
        script &= ")"
        RhUtil.RhinoApp().RunScript(script, 0)

        ' Success is reported regardless of the outcome inside the script.
        Return IRhinoCommand.result.success
    End Function
End Class
