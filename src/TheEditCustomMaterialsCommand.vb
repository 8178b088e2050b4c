''' <summary>
''' Registers EditCustomMaterials. It opens the material specific gravity list if it exists, and
''' otherwise creates it with default contents.
''' </summary>
Public Class TheEditCustomMaterialsCommand
    Inherits RMA.Rhino.MRhinoScriptCommand

    ''' <summary>
    ''' Nothing is set up here. All the work happens in RunCommand, which Rhino calls each time the
    ''' command runs.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Rhino identifies the command by this GUID, so the value must stay fixed and must not be
    ''' reused by any other command.
    ''' </summary>
    Public Overrides Function CommandUUID() As System.Guid
        Return New System.Guid("{4e2088ce-7a55-473b-8027-d736e8c4d604}")
    End Function

    ''' <summary>
    ''' This is the name typed at the Rhino command line to start the command.
    ''' </summary>
    Public Overrides Function EnglishCommandName() As String
        Return "EditCustomMaterials"
    End Function

    ''' <summary>
    ''' Builds a complete VBScript program as one string and hands it to Rhino. The function then
    ''' returns success whatever the script does, so a failed file operation inside the script is
    ''' not reported to the caller.
    ''' </summary>
    Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result
        ' Called first on every run, before the script text is built and handed to Rhino.
        LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
        ' The "!" cancels any running command, and the leading dash runs _RunScript without a
        ' dialog. The script body runs until the closing parenthesis appended at the end. Each
        ' appended piece ends in vbCrLf so VBScript sees separate statements, and doubled quotes
        ' in these VB literals become single quotes in the script.
        Dim script As String = "! -_RunScript (" & vbCrLf
        script &= "Option Explicit" & vbCrLf
        script &= "'Script version Monday, September 14, 2009 2:08:25 PM" & vbCrLf
        script &= vbTab & vbCrLf
        ' Main can be called before its definition because VBScript reads the whole script before
        ' running it.
        script &= "Call Main()" & vbCrLf
        script &= "Sub Main()" & vbCrLf
        script &= vbTab & "Rhino.Print ""plugin created by Alex Morgan - www.morgandesign.example""" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= vbTab & "Dim arrObjects, MaterialOptions, X, Y, Z, Material, DensityTest, CBtext, TextChunk, strObject" & vbCrLf
        script &= vbTab & "Dim ObjectWeight, ObjectMaterial, Density, ObjectName, TestMaterial, arrMP, ObjectVolume" & vbCrLf
        script &= vbTab & "Dim TextChunkForClipboard, ObjectNote" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "'check if file exists - if not, create it" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "Dim DefaultText" & vbCrLf
        ' Help text, then [MaterialsList] and [MaterialsToHide] sections of name=value lines.
        ' Specific gravity equals density in grams per cubic centimetre, so water is 1 and gold is
        ' 19.32.
        script &= vbTab & "DefaultText = ""How To Edit The Materials List:"" & _" & vbCrLf
        ' Every line of DefaultText ends in "& _" so VBScript reads the whole text as one
        ' assignment. Only the Platinum entry leaves it out, and that closes the statement, so a
        ' new last entry must take over that role.
        script &= vbTab & vbTab & "vbCrLf & ""To edit the list, just add your materials, Then an equal sign, and the specific gravity of your material."" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf & ""Do Not begin a material name With a number Or other characters - just letters."" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf & ""Do Not put In multiple materials that have the same name, and Do Not put spaces In the material names"" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf & ""Leave the EditMaterialsList=EditMaterialsList line intact.  You can re-arrange the order as much as you would like."" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf & ""To add materials for which you do not know the specific gravity, convert them to grams per cubic cm."" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf & ""To convert from whatever units you know, go to google and type in something like:"" & _" & vbCrLf
        ' CHR(34) adds quotes without quadrupling them inside this VB literal.
        script &= vbTab & vbTab & "vbCrLf & CHR(34) & ""40 pounds per cubic foot in grams per cubic cm"" & CHR(34) & "" ...and google will return the number to enter here."" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf & ""You can also move materials from the MaterialsToHide list to the MaterialsList list and vise-versa,"" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf & ""which can keep your options simple and customized for you without getting rid of materials that you might need someday."" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf & vbCrLf & ""Here are some websites that list specific gravities of various materials:"" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf & ""http://www.plasticsusa.com/specgrav2.html"" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf & ""http://www.reade.com/Particle_Briefings/spec_gra.html"" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf & ""http://www.tesarta.com/www/resources/library/weights.html"" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf & vbCrLf & vbCrLf & ""[MaterialsList]"" & _" & vbCrLf
        ' Each value is a specific gravity. For example, pvc=1.28149863 means a 10 cubic
        ' centimetre part weighs about 12.8 grams.
        script &= vbTab & vbTab & "vbCrLf & ""ppr=0.900100225"" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf & ""abs=1.05082887"" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf & ""his=1.03740365"" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf & ""eva=0.945868033"" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf & ""lpe=0.945868033"" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf & ""mis=1.03740365"" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf & ""nyl=1.11063214"" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf & ""pvc=1.28149863"" & _" & vbCrLf
        ' The file's own help text asks users to keep this line intact.
        script &= vbTab & vbTab & "vbCrLf & ""EditMaterialsList=EditMaterialsList""& _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf & vbCrLf & vbCrLf & ""[MaterialsToHide]"" & _" & vbCrLf
        ' Entries here use the same name=value form. Names use underscores because the help text
        ' forbids spaces in material names.
        script &= vbTab & vbTab & "vbCrLf &  ""water=1"" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf &  ""Renshape_BM5440=0.55"" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf &  ""Renshape_BM70=0.7"" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf &  ""Renshape_450=0.65"" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf &  ""Renshape_460=0.77"" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf &  ""Axson_ProLab_65=0.65"" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf &  ""Gold=19.32"" & _" & vbCrLf
        script &= vbTab & vbTab & "vbCrLf &  ""Silver=10.5"" & _" & vbCrLf
        ' With no continuation, this line ends the DefaultText assignment.
        script &= vbTab & vbTab & "vbCrLf &  ""Platinum=21.45""" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & "  " & vbTab & vbCrLf
        script &= vbTab & vbTab & vbTab & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "Set objFso = CreateObject(""Scripting.FileSystemObject"")" & vbCrLf
        ' Folder 2 is the system temporary folder.
        script &= vbTab & "Dim FileLocation : FileLocation = objFso.GetSpecialFolder(2) + ""\MaterialSpecificGravityList.ini""" & vbCrLf
        ' The first run only creates and fills the file. Only later runs reach this branch and
        ' open it.
        script &= vbTab & "If objFso.FileExists(FileLocation) Then" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        ' Quoting the path keeps paths with spaces intact. vbfalse keeps the command from being
        ' echoed.
        script &= vbTab & vbTab & "Rhino.Command ""_run "" + CHR(34) + FileLocation + CHR(34), vbfalse" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= vbTab & "Else" & vbCrLf
        ' The file is written only when it did not exist yet, so an existing list is never
        ' overwritten. On this path the file is not opened until the next run.
        script &= vbTab & vbTab & "objFso.CreateTextFile(FileLocation)" & vbCrLf
        script &= vbTab & vbTab & "Set objFso = Nothing" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & "Dim objFSO, objFile" & vbCrLf
        script &= vbTab & vbTab & "Set objFSO = CreateObject(""Scripting.FileSystemObject"")" & vbCrLf
        ' This re-checks the file after CreateTextFile. DefaultText is written only if the file
        ' really exists at this point.
        script &= vbTab & vbTab & "If (objFSO.FileExists(FileLocation)) Then" & vbCrLf
        ' 8 opens for appending, True creates the file if it is missing, and -2 uses the system
        ' default text format.
        script &= vbTab & vbTab & vbTab & "Set objFile = objFSO.OpenTextFile(FileLocation, 8, True, -2)" & vbCrLf
        ' Write adds no trailing line break, so the file ends right after the Platinum entry.
        script &= vbTab & vbTab & vbTab & "Call objFile.Write(DefaultText)" & vbCrLf
        script &= vbTab & vbTab & vbTab & "Call objFile.Close()" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & vbTab & "Set objFile = Nothing" & vbCrLf
        script &= vbTab & vbTab & vbTab & "Set objFSO = Nothing" & vbCrLf
        script &= vbTab & vbTab & "End If" & vbCrLf
        script &= vbTab & "End If" & vbCrLf
        ' Releases the object on both branches. The Else branch has already set its own reference
        ' to Nothing.
        script &= vbTab & "Set objFso = Nothing" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "' done --------------------------------" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & vbCrLf
        script &= "End Sub" & vbCrLf
        ' This parenthesis closes the one opened by "! -_RunScript (", ending the script that
        ' Rhino runs.
        script &= ")"
        ' The whole script runs inside Rhino at this point, so the file check and the file writing
        ' happen during this call.
        RMA.Rhino.RhUtil.RhinoApp().RunScript(script, 0)
        Return RMA.Rhino.IRhinoCommand.result.success
    End Function
End Class
