' Adds a Rhino command that hides every curve in its normal state in one step. RunCommand builds a
' RhinoScript (VBScript) program as a string, one source line at a time joined with vbCrLf, and
' passes the whole text to Rhino as a single RunScript macro. The script gathers curve ids from
' Rhino.NormalObjects, hides them together and prints how many were hidden.
Imports System

Public Class TheHideCurvesCommand
Inherits RMA.Rhino.MRhinoScriptCommand

Public Overrides Function CommandUUID() As System.Guid
    ' Fixed id that Rhino uses to tell this command apart; each command class here returns a
    ' different one.
    Return New System.Guid("{26b2e8db-472a-4578-8070-f2e88ac72342}")
End Function

Public Overrides Function EnglishCommandName() As String
    Return "HideCurves"
End Function

Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result
LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()

Dim script As String
' The leading ! cancels any command in progress, and -_RunScript takes the parenthesized block
' that follows, closed by the final ")" line, as script source.
script = "! -_RunScript ("
   script = script & vbCrLf & "Option Explicit"
   script = script & vbCrLf & "'Script written by <insert name>"
   script = script & vbCrLf & "'Script copyrighted by <insert company name>"
   script = script & vbCrLf & "'Script version Sunday, March 04, 2007 12:32:57 AM"
   script = script & vbCrLf & "Call Main()"
   script = script & vbCrLf & "Sub Main()"
   script = script & vbCrLf & "	Dim arrObjects, strObject, arrOfCurves(), NumOfCurves, X"
   script = script & vbCrLf & "	arrObjects = Rhino.NormalObjects"
   script = script & vbCrLf & "	If IsArray(arrObjects) Then"
   script = script & vbCrLf & "		"
   script = script & vbCrLf & "		X=0"
   script = script & vbCrLf & "		For Each strObject In arrObjects"
   script = script & vbCrLf & "			If Rhino.IsCurve(strObject) Then"
   ' The array grows by one slot per curve found, so X always equals the number gathered; X is
   ' tested below because the array stays unallocated when no curve turns up.
   script = script & vbCrLf & "				ReDim Preserve arrOfCurves(X)"
   script = script & vbCrLf & "				arrOfCurves(X) = strObject"
   script = script & vbCrLf & "				X=X+1"
   script = script & vbCrLf & "			End If"
   script = script & vbCrLf & "		Next"
   script = script & vbCrLf & "		"
   script = script & vbCrLf & "		"
   script = script & vbCrLf & "		If X>0 Then"
   script = script & vbCrLf & "			Rhino.HideObjects arrOfCurves"
   ' UBOUND plus one equals X here; three curves give UBOUND 2 and a count of 3.
   script = script & vbCrLf & "			NumOfCurves = UBOUND(arrOfCurves)+1"
   script = script & vbCrLf & "			Rhino.Print NumOfCurves & "" curves were hidden""	"
   script = script & vbCrLf & "		Else"
   script = script & vbCrLf & "			Rhino.Print ""No curves were hidden"""
   script = script & vbCrLf & "		End If"
   script = script & vbCrLf & "				"
   script = script & vbCrLf & "				"
   script = script & vbCrLf & "		"
   script = script & vbCrLf & "	End If"
   script = script & vbCrLf & "End Sub"
   script = script & vbCrLf & ")"
   RMA.Rhino.RhUtil.RhinoApp().RunScript(script, 0)
   ' Success is returned whatever the script did, since its outcome is not read back.
   Return RMA.Rhino.IRhinoCommand.result.success

End Function

End Class
