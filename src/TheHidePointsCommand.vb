' Adds a Rhino command that hides every point object in its normal state. RunCommand assembles a
' RhinoScript program in a string, one vbCrLf-joined line at a time, and runs it through
' RhinoApp().RunScript as one macro. Inside, point ids from Rhino.NormalObjects are collected into
' an array, hidden together, and the count is printed, with a separate message when none were
' found.
Imports System

Public Class TheHidePointsCommand
Inherits RMA.Rhino.MRhinoScriptCommand

Public Overrides Function CommandUUID() As System.Guid
    ' Unique id for this command; it differs from the ids of the sibling commands.
    Return New System.Guid("{d158a471-50e7-45f1-b263-d1c7ddf41e53}")
End Function

Public Overrides Function EnglishCommandName() As String
    Return "HidePoints"
End Function

Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result
LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
Dim script As String
' ! cancels a running command, then -_RunScript receives the script text up to the closing ")"
' line.
script = "! -_RunScript ("
   script = script & vbCrLf & "Option Explicit"
   script = script & vbCrLf & "'Script written by <insert name>"
   script = script & vbCrLf & "'Script copyrighted by <insert company name>"
   script = script & vbCrLf & "'Script version Sunday, March 04, 2007 12:32:57 AM"
   script = script & vbCrLf & "Call Main()"
   script = script & vbCrLf & "Sub Main()"
   script = script & vbCrLf & "	Dim arrObjects, strObject, arrOfPoints(), NumOfPoints, X"
   script = script & vbCrLf & "	arrObjects = Rhino.NormalObjects"
   script = script & vbCrLf & "	If IsArray(arrObjects) Then"
   script = script & vbCrLf & "		"
   script = script & vbCrLf & "		X=0"
   script = script & vbCrLf & "		For Each strObject In arrObjects"
   script = script & vbCrLf & "			If Rhino.IsPoint(strObject) Then"
   ' ReDim Preserve keeps earlier ids while adding one slot, so after the loop X is the number of
   ' points gathered.
   script = script & vbCrLf & "				ReDim Preserve arrOfPoints(X)"
   script = script & vbCrLf & "				arrOfPoints(X) = strObject"
   script = script & vbCrLf & "				X=X+1"
   script = script & vbCrLf & "			End If"
   script = script & vbCrLf & "		Next"
   script = script & vbCrLf & "		"
   script = script & vbCrLf & "		"
   ' X is used rather than the array because the array is never allocated when no point is found.
   script = script & vbCrLf & "		If X>0 Then"
   script = script & vbCrLf & "			Rhino.HideObjects arrOfPoints"
   ' With five points the last index is 4, so the printed count is 5.
   script = script & vbCrLf & "			NumOfPoints = UBOUND(arrOfPoints)+1"
   script = script & vbCrLf & "			Rhino.Print NumOfPoints & "" points were hidden""	"
   script = script & vbCrLf & "		Else"
   script = script & vbCrLf & "			Rhino.Print ""No points were hidden"""
   script = script & vbCrLf & "		End If"
   script = script & vbCrLf & "				"
   script = script & vbCrLf & "				"
   script = script & vbCrLf & "		"
   script = script & vbCrLf & "	End If"
   script = script & vbCrLf & "End Sub"
   script = script & vbCrLf & ")"
   RMA.Rhino.RhUtil.RhinoApp().RunScript(script, 0)
   ' Reports success regardless of what the script did, as its result is never checked.
   Return RMA.Rhino.IRhinoCommand.result.success

End Function

End Class
