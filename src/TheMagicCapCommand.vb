' Adds a Rhino command that makes flat cap surfaces from picked curves or surface edges.
' RunCommand builds a RhinoScript program as a string and runs it with RunScript. The script runs
' _ExtrudeCrv both ways without caps, explodes the result into single faces, and extracts one
' isocurve from each face before deleting it. Those curves are joined, and each joined curve that
' is planar and not a straight line is capped: closed ones directly, open ones after a closing
' line is added. All helper curves are deleted and the number of surfaces made is printed.
Imports System

Public Class TheMagicCapCommand
Inherits RMA.Rhino.MRhinoScriptCommand

Public Overrides Function CommandUUID() As System.Guid
    ' Unique id for this command.
    Return New System.Guid("{8461d669-b2a1-473b-a5d4-c2b7701d60fc}")
End Function

Public Overrides Function EnglishCommandName() As String
    Return "MagicCap"
End Function

Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result
   LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
   Dim script As String
   
   ' ! cancels any running command; -_RunScript then takes the script block ending at the ")"
   ' line.
   script = "! -_RunScript ("
   script = script & vbCrLf & "Option Explicit"
   script = script & vbCrLf & "'Script written by Sam Sample"
   script = script & vbCrLf & "'Script copyrighted by Sample Studio, llc (www.samplestudio.example)"
   script = script & vbCrLf & "Call Main()"
   script = script & vbCrLf & "Sub Main()"
   script = script & vbCrLf & "	Dim strObject, arrParameter(), Counter, arrCurves()"
   script = script & vbCrLf & "	Dim arrObjects, arrNewCurves, strCurve, strNewCurve"
   script = script & vbCrLf & "	Dim arrEndPoint, arrStartPoint, LineR, intResult"
   script = script & vbCrLf & "	Dim arrToCap()"
   script = script & vbCrLf & "	Dim arrExtrudedObjects, strExtrudedSrf, X, Cap"
   script = script & vbCrLf & "	Dim arrCurvesTemp, arrObjectsToJoin(1), arrJoinedCurves, arrExtrudedObjectsRaw"
   script = script & vbCrLf & "	"
   ' Cap counts planar surfaces actually added and picks the closing message.
   script = script & vbCrLf & "	Cap = 0"
   script = script & vbCrLf & "	X=0"
   script = script & vbCrLf & "	Rhino.Print ""Pick surface edges or curves or both"""
   ' _pause hands the curve or edge picking to the user inside ExtrudeCrv; the options fix
   ' BothSides=Yes, Cap=No and a distance of 1.
   script = script & vbCrLf & "	Rhino.Command ""_extrudecrv _pause _bothsides=yes cap=no 1"", vbFalse"
   ' A LastCommandResult of 0 means the extrusion finished; any other value skips straight to the
   ' failure message.
   script = script & vbCrLf & "	intResult = Rhino.LastCommandResult"
   script = script & vbCrLf & "	If intResult = 0 Then"
   script = script & vbCrLf & "	"
   script = script & vbCrLf & "	"
   script = script & vbCrLf & "		Rhino.EnableRedraw(vbFalse)"
   script = script & vbCrLf & "		"
   ' The new extrusions are selected so that _explode acts on them alone.
   script = script & vbCrLf & "		arrExtrudedObjectsRaw = Rhino.LastCreatedObjects ()"
   script = script & vbCrLf & "		Rhino.SelectObjects(arrExtrudedObjectsRaw)"
   script = script & vbCrLf & "		"
   script = script & vbCrLf & "		Rhino.Command ""_explode"", vbFalse"
   ' With no prompt, filter 8 and preselect on, this takes the surfaces selected at this point and
   ' leaves them unselected.
   script = script & vbCrLf & "		arrObjects = Rhino.GetObjects(, 8, , vbTrue, vbFalse)"
   script = script & vbCrLf & "		"
   script = script & vbCrLf & "		If IsArray(arrObjects) Then"
   script = script & vbCrLf & "			Counter = 0"
   script = script & vbCrLf & "			For Each strObject In arrObjects"
   ' Each face is sampled at the same surface parameters (100, 1) in direction 0, and only the
   ' first isocurve returned is kept.
   script = script & vbCrLf & "				ReDim arrParameter(1)"
   script = script & vbCrLf & "				arrParameter(0) = 100"
   script = script & vbCrLf & "				arrParameter(1) = 1"
   script = script & vbCrLf & "				arrCurvesTemp = Rhino.ExtractIsoCurve (strObject, arrParameter , 0)"
   ' The face is deleted right after its curve is taken, so none of the extrusion remains.
   script = script & vbCrLf & "				Rhino.DeleteObject strObject"
   script = script & vbCrLf & "				ReDim Preserve arrCurves(Counter)"
   script = script & vbCrLf & "				arrCurves(Counter) = arrCurvesTemp(0)"
   script = script & vbCrLf & "				Counter = Counter + 1"
   script = script & vbCrLf & "			Next"
   ' JoinCurves with True deletes the single isocurves, leaving only the joined curves to handle
   ' below.
   script = script & vbCrLf & "			arrNewCurves = Rhino.JoinCurves (arrCurves, True)"
   script = script & vbCrLf & "			"
   script = script & vbCrLf & "			For Each strNewCurve In arrNewCurves"
   script = script & vbCrLf & "				'-----------------"
   ' Lines and non-planar curves cannot bound a flat surface, so they are deleted by the Else
   ' branch without a cap.
   script = script & vbCrLf & "				If Rhino.IsCurvePlanar(strNewCurve) And Rhino.IsLine(strNewCurve)= False Then"
   script = script & vbCrLf & "					If Rhino.IsCurveClosed(strNewCurve) Then"
   ' AddPlanarSrf takes an array, so the closed curve is wrapped in a one-element array.
   script = script & vbCrLf & "						ReDim arrToCap(0)"
   script = script & vbCrLf & "						arrToCap(0) = strNewCurve"
   script = script & vbCrLf & "						Rhino.AddPlanarSrf arrToCap"
   script = script & vbCrLf & "						Cap = Cap + 1"
   script = script & vbCrLf & "						Rhino.DeleteObject strNewCurve"
   script = script & vbCrLf & "					Else"
   script = script & vbCrLf & "						arrStartPoint = Rhino.CurveStartPoint(strNewCurve)"
   script = script & vbCrLf & "						arrEndPoint = Rhino.CurveEndPoint(strNewCurve)"
   script = script & vbCrLf & "        "
   ' An open planar curve is closed by a straight line between its two ends before capping.
   script = script & vbCrLf & "						LineR = Rhino.AddLine (arrStartPoint, arrEndPoint)"
   script = script & vbCrLf & "						"
   script = script & vbCrLf & "						arrObjectsToJoin(0)= LineR"
   script = script & vbCrLf & "						arrObjectsToJoin(1)= strNewCurve"
   script = script & vbCrLf & "						"
   script = script & vbCrLf & "		"
   ' This join is called without the delete flag, so LineR and strNewCurve still exist and are
   ' deleted by hand below, together with the joined curve.
   script = script & vbCrLf & "						arrJoinedCurves = Rhino.JoinCurves (arrObjectsToJoin)"
   script = script & vbCrLf & "						Rhino.AddPlanarSrf(arrJoinedCurves)"
   script = script & vbCrLf & "						Cap = Cap + 1"
   script = script & vbCrLf & "						Rhino.DeleteObjects arrJoinedCurves	"
   script = script & vbCrLf & "						Rhino.DeleteObject LineR"
   script = script & vbCrLf & "						Rhino.DeleteObject strNewCurve"
   script = script & vbCrLf & "					End If"
   script = script & vbCrLf & "				Else"
   script = script & vbCrLf & "					Rhino.DeleteObject strNewCurve"
   script = script & vbCrLf & "				End If"
   script = script & vbCrLf & "				'----------------------"
   script = script & vbCrLf & "			Next"
   script = script & vbCrLf & "		End If"
   script = script & vbCrLf & "		Rhino.EnableRedraw(vbTrue)"
   ' The count selects the wording: zero, one, or a plural message with the number.
   script = script & vbCrLf & "		If Cap = 0 Then"
   script = script & vbCrLf & "			Rhino.Print ""No surfaces created."""
   script = script & vbCrLf & "		ElseIf Cap = 1 Then"
   script = script & vbCrLf & "			Rhino.Print ""One surface created.""	"
   script = script & vbCrLf & "		Else"
   script = script & vbCrLf & "			Rhino.Print Cap & "" planar surfaces were created."""
   script = script & vbCrLf & "		End If"
   script = script & vbCrLf & "		"
   script = script & vbCrLf & "	Else"
   ' Reached when the extrusion was cancelled or failed, before any geometry was changed by the
   ' script.
   script = script & vbCrLf & "		Rhino.Print ""Command did not work - no surfaces created."""
   script = script & vbCrLf & "	End If"
   ' This cleanup runs on both branches, and turning redraw on again also covers the path where it
   ' was turned off.
   script = script & vbCrLf & "	Rhino.UnselectAllObjects"
   script = script & vbCrLf & "	Rhino.EnableRedraw(vbTrue)"
   script = script & vbCrLf & "End Sub"
   script = script & vbCrLf & ")"
   RMA.Rhino.RhUtil.RhinoApp().RunScript(script, 0)
   Return RMA.Rhino.IRhinoCommand.result.success

End Function

End Class
