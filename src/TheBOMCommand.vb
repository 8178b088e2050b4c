''' <summary>
''' Registers a Rhino command that does no modelling work itself: it builds a VBScript program as
''' one long string and runs it through Rhino's script runner. The script makes sure a
''' specific-gravity settings file exists in the temporary folder, reads its MaterialsList section
''' into a list of keys and a parallel density array, and then asks for objects and an output weight
''' unit. For each object it looks up the material stored in the object's user data, multiplies the
''' surface volume by the density and a combined unit factor, and prints a line with the name,
''' material, weight, size and note. The rows collect into a tab-separated table under a header row.
''' The table goes to the clipboard and, if the user agrees, is pasted into a new Excel sheet by the
''' script's second procedure.
''' </summary>
Public Class TheBOMCommand
    Inherits RMA.Rhino.MRhinoScriptCommand

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Rhino identifies the command by this fixed value, so it must stay unchanged and must differ
    ''' from every other command's identifier, including the one in the DeleteObjectData class.
    ''' </summary>
    Public Overrides Function CommandUUID() As System.Guid
        Return New Guid("{f6491d6a-2aeb-464e-ac69-0c843dd0cbf9}")
    End Function

    ''' <summary>
    ''' Name the user types at the command line to start the command.
    ''' </summary>
    Public Overrides Function EnglishCommandName() As String
        Return "BOM"
    End Function

    ''' <summary>
    ''' Concatenates the script text line by line and runs it in one go, then reports success
    ''' whatever the script does afterward, including when the user cancels inside it.
    ''' </summary>
    Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result
        LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
        ' The leading ! cancels any command in progress, the dash runs RunScript without its
        ' dialog, and the underscore forces the English command name. This open parenthesis and
        ' the closing one appended at the end wrap the whole multi-line script as a single
        ' argument.
        Dim strScript As String = "! -_RunScript (" & vbCrLf
        ' Every generated line ends in vbCrLf because VBScript ends statements at line breaks. Any
        ' double quote inside the script is written here as chr(34), which keeps it apart from the
        ' quotes that delimit these VB strings.
        strScript = strScript & "Option Explicit" & vbCrLf
        strScript = strScript & "'Script version Monday, September 14, 2009 2:08:25 PM" & vbCrLf
        strScript = strScript & vbTab & vbCrLf
        ' Main is called before its text appears; VBScript loads every Sub in the script before it
        ' runs top-level statements, so this order works.
        strScript = strScript & "Call Main()" & vbCrLf
        strScript = strScript & "Sub Main()" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbCrLf
        strScript = strScript & vbTab & "Dim arrObjects, MaterialOptions, X, Y, Z, Material, DensityTest, CBtext, TextChunk, strObject" & vbCrLf
        strScript = strScript & vbTab & "Dim ObjectWeight, ObjectMaterial, Density, ObjectName, TestMaterial, arrMP, ObjectVolume" & vbCrLf
        strScript = strScript & vbTab & "Dim TextChunkForClipboard, ObjectNote" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & "'check if file exists - if not, create it" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        ' DefaultText is the first content of the settings file and is written only when the file
        ' does not exist yet: help text, then an INI layout with a [MaterialsList] section of
        ' name=specific-gravity pairs that the script reads, and a [MaterialsToHide] section that
        ' the shown script never reads, so moving a line there takes it out of lookups without
        ' deleting it.
        strScript = strScript & vbTab & "Dim DefaultText" & vbCrLf
        strScript = strScript & vbTab & "DefaultText = " & chr(34) & "How To Edit The Materials List:" & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf & " & chr(34) & "To edit the list, just add your materials, Then an equal sign, and the specific gravity of your material." & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf & " & chr(34) & "Do Not begin a material name With a number Or other characters - just letters." & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf & " & chr(34) & "Do Not put In multiple materials that have the same name, and Do Not put spaces In the material names" & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf & " & chr(34) & "Leave the EditMaterialsList=EditMaterialsList line intact.  You can re-arrange the order as much as you would like." & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf & " & chr(34) & "To add materials for which you do not know the specific gravity, convert them to grams per cubic cm." & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf & " & chr(34) & "To convert from whatever units you know, go to google and type in something like:" & chr(34) & " & _" & vbCrLf
        ' These CHR(34) calls are evaluated by VBScript at run time and put literal quote marks
        ' around the sample query in the help text.
        strScript = strScript & vbTab & vbTab & "vbCrLf & CHR(34) & " & chr(34) & "40 pounds per cubic foot in grams per cubic cm" & chr(34) & " & CHR(34) & " & chr(34) & " ...and google will return the number to enter here." & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf & " & chr(34) & "You can also move materials from the MaterialsToHide list to the MaterialsList list and vise-versa," & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf & " & chr(34) & "which can keep your options simple and customized for you without getting rid of materials that you might need someday." & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf & vbCrLf & " & chr(34) & "Here are some websites that list specific gravities of various materials:" & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf & " & chr(34) & "http://www.plasticsusa.com/specgrav2.html" & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf & " & chr(34) & "http://www.reade.com/Particle_Briefings/spec_gra.html" & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf & " & chr(34) & "http://www.tesarta.com/www/resources/library/weights.html" & chr(34) & " & _" & vbCrLf
        ' The section names must match the strings passed to Rhino.GetSettings further down.
        ' Renaming one here only changes newly created files, because an existing file is never
        ' rewritten.
        strScript = strScript & vbTab & vbTab & "vbCrLf & vbCrLf & vbCrLf & " & chr(34) & "[MaterialsList]" & chr(34) & " & _" & vbCrLf
        ' Keys are matched against each object's stored material with exact, case-sensitive string
        ' equality, so an object tagged ABS would not find abs.
        strScript = strScript & vbTab & vbTab & "vbCrLf & " & chr(34) & "ppr=0.900100225" & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf & " & chr(34) & "abs=1.05082887" & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf & " & chr(34) & "his=1.03740365" & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf & " & chr(34) & "eva=0.945868033" & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf & " & chr(34) & "lpe=0.945868033" & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf & " & chr(34) & "mis=1.03740365" & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf & " & chr(34) & "nyl=1.11063214" & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf & " & chr(34) & "pvc=1.28149863" & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf & " & chr(34) & "EditMaterialsList=EditMaterialsList" & chr(34) & "& _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf & vbCrLf & vbCrLf & " & chr(34) & "[MaterialsToHide]" & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf &  " & chr(34) & "water=1" & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf &  " & chr(34) & "Renshape_BM5440=0.55" & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf &  " & chr(34) & "Renshape_BM70=0.7" & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf &  " & chr(34) & "Renshape_450=0.65" & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf &  " & chr(34) & "Renshape_460=0.77" & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf &  " & chr(34) & "Axson_ProLab_65=0.65" & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf &  " & chr(34) & "Gold=19.32" & chr(34) & " & _" & vbCrLf
        strScript = strScript & vbTab & vbTab & "vbCrLf &  " & chr(34) & "Silver=10.5" & chr(34) & " & _" & vbCrLf
        ' Last fragment of the continued DefaultText statement, so it has no trailing & _; adding
        ' an entry after it means moving the continuation onto this line.
        strScript = strScript & vbTab & vbTab & "vbCrLf &  " & chr(34) & "Platinum=21.45" & chr(34) & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "  " & vbTab & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        ' GetSpecialFolder(2) is the temporary folder, so the file is recreated with the defaults
        ' whenever it is missing from there.
        strScript = strScript & vbTab & "Set objFso = CreateObject(" & chr(34) & "Scripting.FileSystemObject" & chr(34) & ")" & vbCrLf
        strScript = strScript & vbTab & "Dim FileLocation : FileLocation = objFso.GetSpecialFolder(2) + " & chr(34) & "\MaterialSpecificGravityList.ini" & chr(34) & vbCrLf
        ' Create-then-append: CreateTextFile makes an empty file, then the inner block reopens it
        ' in append mode (8), with create allowed (True) and the default encoding (-2), to write
        ' DefaultText. An existing file is left untouched, so user edits survive later runs.
        strScript = strScript & vbTab & "If Not objFso.FileExists(FileLocation) Then" & vbCrLf
        strScript = strScript & vbTab & vbTab & "objFso.CreateTextFile(FileLocation)" & vbCrLf
        strScript = strScript & vbTab & vbTab & "Set objFso = Nothing" & vbCrLf
        strScript = strScript & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & "" & vbCrLf
        ' VBScript names are case-insensitive, so objFSO is the same variable as objFso above; it
        ' is created again because the previous lines released it.
        strScript = strScript & vbTab & vbTab & "Dim objFSO, objFile" & vbCrLf
        strScript = strScript & vbTab & vbTab & "Set objFSO = CreateObject(" & chr(34) & "Scripting.FileSystemObject" & chr(34) & ")" & vbCrLf
        strScript = strScript & vbTab & vbTab & "If (objFSO.FileExists(FileLocation)) Then" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "Set objFile = objFSO.OpenTextFile(FileLocation, 8, True, -2)" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "Call objFile.Write(DefaultText)" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "Call objFile.Close()" & vbCrLf
        strScript = strScript & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "Set objFile = Nothing" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "Set objFSO = Nothing" & vbCrLf
        strScript = strScript & vbTab & vbTab & "End If" & vbCrLf
        strScript = strScript & vbTab & "End If" & vbCrLf
        strScript = strScript & vbTab & "Set objFso = Nothing" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & "' done --------------------------------" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        ' Without a key argument, GetSettings returns the list of key names in the section. If the
        ' file or section yields no array, Main ends silently before asking for objects.
        strScript = strScript & vbTab & "MaterialOptions = Rhino.GetSettings(FileLocation, " & chr(34) & "MaterialsList" & chr(34) & ")" & vbCrLf
        strScript = strScript & vbTab & "If IsArray(MaterialOptions) Then" & vbTab & vbTab & vbTab & vbCrLf
        ' X counts the keys read so far and is the index into arrDensity.
        strScript = strScript & vbTab & vbTab & "X=0" & vbCrLf
        strScript = strScript & vbTab & vbTab & "For Each Material In MaterialOptions" & vbCrLf
        ' arrDensity grows by one slot per key, so index X lines up with the key's position in
        ' MaterialOptions; the lookup loop further down relies on that same order.
        strScript = strScript & vbTab & vbTab & vbTab & "ReDim Preserve arrDensity(X)" & vbCrLf
        ' Values come back as text, for example 0.900100225 for ppr. They stay text and only
        ' become numbers when multiplied into the weight.
        strScript = strScript & vbTab & vbTab & vbTab & "arrDensity(X) = Rhino.GetSettings(FileLocation, " & chr(34) & "MaterialsList" & chr(34) & ", Material)" & vbCrLf
        ' EVAL turns the text into a number for the sign check. An entry that evaluates to zero or
        ' less is stored as 0, which later gives a weight of 0 rather than n/a.
        strScript = strScript & vbTab & vbTab & vbTab & "DensityTest = EVAL(arrDensity(X))" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "If DensityTest <= 0 Then arrDensity(X) = 0 " & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "X=X+1" & vbCrLf
        strScript = strScript & vbTab & vbTab & "Next" & vbCrLf
        strScript = strScript & vbTab & "Else" & vbCrLf
        strScript = strScript & vbTab & vbTab & "Exit Sub" & vbCrLf
        strScript = strScript & vbTab & "End If" & vbTab & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        ' The final True lets objects selected beforehand be used; the number limits which object
        ' kinds can be picked. If the prompt is cancelled, arrObjects is not an array and Main
        ' ends without any output.
        strScript = strScript & vbTab & "arrObjects = Rhino.GetObjects(" & chr(34) & "Select objects to create BOM " & chr(34) & ",8+16+32+4096,,True)" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & "If IsArray(arrObjects) Then" & vbCrLf
        strScript = strScript & vbTab & vbTab & "'-------------------------------------------------------------------" & vbCrLf
        strScript = strScript & vbTab & vbTab & "'figure out conversion factor" & vbCrLf
        strScript = strScript & vbTab & vbTab & "Dim CurrentUnits, LengthConversion" & vbCrLf
        strScript = strScript & vbTab & vbTab & "'Const rhUnitMillimeter = 2" & vbCrLf
        strScript = strScript & vbTab & vbTab & "'Const rhUnitCentimeter = 3" & vbCrLf
        strScript = strScript & vbTab & vbTab & "'Const rhUnitMeter = 3" & vbCrLf
        strScript = strScript & vbTab & vbTab & "'Const rhUnitInch = 8" & vbCrLf
        strScript = strScript & vbTab & vbTab & "'Const rhUnitFoot = 9" & vbCrLf
        strScript = strScript & vbTab & vbTab & "'find out current unit system" & vbCrLf
        ' Only the five unit codes in the Select below are handled. Any other unit system shows a
        ' message and ends before anything is asked or printed.
        strScript = strScript & vbTab & vbTab & "CurrentUnits = Rhino.UnitSystem" & vbCrLf
        strScript = strScript & vbTab & vbTab & "'convert them all to cubic cm - multiply by this number!" & vbCrLf
        ' LengthConversion is really a volume factor: cubic centimeters per cubic model unit.
        ' Rhino reports volume in the model unit cubed, and specific gravity equals grams per
        ' cubic centimeter, so the product gives grams. Inch models, for example, use 16.387064,
        ' the number of cubic centimeters in one cubic inch.
        strScript = strScript & vbTab & vbTab & "Select Case CurrentUnits" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "Case 2" & vbCrLf
        ' One cubic millimeter is 0.001 cubic centimeters.
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "LengthConversion = .001" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "Case 3" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "LengthConversion = 1" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "Case 4" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "LengthConversion = 1000000" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "Case 8" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "LengthConversion = 16.387064" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "Case 9" & vbCrLf
        ' One cubic foot is 30.48 cm cubed, or 28316.8466 cubic centimeters.
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "LengthConversion = 28316.8466" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "Case Else" & vbTab & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "Msgbox " & chr(34) & "This unit system is not supported - you are using system # " & chr(34) & " & CurrentUnits" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "Exit Sub" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & "End Select" & vbCrLf
        strScript = strScript & vbTab & vbTab & "'ask what output they want" & vbCrLf
        ' The four labels are shown in the list box, serve as the Select Case keys below and fill
        ' the units column of each row, so all three uses must match exactly.
        strScript = strScript & vbTab & vbTab & "Dim arrOutputWeightUnits(3), TextForOutputQ, strWeightUnits, WeightConversion, TotalConversionFactor" & vbCrLf
        strScript = strScript & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & "arrOutputWeightUnits(0)=" & chr(34) & "grams" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & "arrOutputWeightUnits(1)=" & chr(34) & "kilograms" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & "arrOutputWeightUnits(2)=" & chr(34) & "ounces" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & "arrOutputWeightUnits(3)=" & chr(34) & "pounds" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & "TextForOutputQ = " & chr(34) & "Select output units" & chr(34) & vbCrLf
        strScript = strScript & vbTab & vbTab & "strWeightUnits = Rhino.ListBox(arrOutputWeightUnits, TextForOutputQ, " & chr(34) & "Units options" & chr(34) & ")" & vbCrLf
        ' ListBox returns Null on cancel, which ends Main without any message.
        strScript = strScript & vbTab & vbTab & "If Not IsNull(strWeightUnits) Then" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "If strWeightUnits <> " & chr(34) & chr(34) & " Then" & vbCrLf
        ' WeightConversion turns grams into the chosen unit: for example 0.0352739619 ounces or
        ' 0.00220462262 pounds per gram.
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "Select Case strWeightUnits" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "Case " & chr(34) & "grams" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "WeightConversion = 1" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "Case " & chr(34) & "kilograms" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "WeightConversion = .001" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "Case " & chr(34) & "ounces" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "WeightConversion = 0.0352739619" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "Case " & chr(34) & "pounds" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "WeightConversion = 0.00220462262" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "Case Else" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "Exit Sub" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "End Select" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & "" & vbCrLf
        ' Combined factor from model volume to output weight per unit of specific gravity. Worked
        ' example: an inch model with pounds chosen, 10 cubic inches at density 2, gives 10 × 2 ×
        ' 16.387064 × 0.00220462262 ≈ 0.72255 after rounding to five places.
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "TotalConversionFactor = LengthConversion * WeightConversion" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "'---------------------------------------------------------------------" & vbCrLf
        strScript = strScript & vbTab & vbTab & "" & vbCrLf
        ' Z counts the objects processed. It decides when the header row is written and is passed
        ' on to SendToExcel.
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "Z=0" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "CBtext = " & chr(34) & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "TextChunk = " & chr(34) & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "TextChunkForClipboard = " & chr(34) & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "For Each strObject In arrObjects" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "'get size" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "Dim BoundBox, ObjectSize" & vbCrLf
        ' Rhino.BoundingBox returns eight world-aligned corners, the bottom four and then the top
        ' four, so the distances from corner 0 to corners 1, 3 and 4 are the X, Y and Z extents.
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "BoundBox = Rhino.BoundingBox(strObject)" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "Dim dimX : dimX = rhino.Distance(BoundBox(0), BoundBox(1))" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "Dim dimY : dimY = rhino.Distance(BoundBox(0), BoundBox(3))" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "Dim dimZ : dimZ = rhino.Distance(BoundBox(0), BoundBox(4))" & vbCrLf
        ' Size is the three extents in model units, each rounded to three decimals and joined by
        ' comma-space, for example 2.5, 1, 0.125. No unit label is added.
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "ObjectSize = ROUND((dimX),3) & " & chr(34) & ", " & chr(34) & " & ROUND((dimY),3) & " & chr(34) & ", " & chr(34) & " & ROUND((dimZ),3)" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "'get weight" & vbCrLf
        ' Defaults are reset for each object, so values from the previous object cannot carry
        ' over. The weight stays n/a unless a material, a table match and a volume are all found.
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "ObjectWeight = " & chr(34) & "n/a" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "ObjectMaterial = " & chr(34) & "unknown" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "ObjectNote = " & chr(34) & "n/a" & chr(34) & "" & vbCrLf
        ' Sentinel text: if no key matches the object's material, Density keeps this value and the
        ' check further down reports the weight as n/a.
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "Density = " & chr(34) & "not in table" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "" & vbCrLf
        ' Material and note are read from user data under the ObjectProperties section, the same
        ' entries the DeleteObjectData command clears. The object's render material is not
        ' consulted.
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "ObjectMaterial = Rhino.GetObjectData (strObject, " & chr(34) & "ObjectProperties" & chr(34) & ", " & chr(34) & "Material" & chr(34) & ")" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "ObjectNote = Rhino.GetObjectData (strObject, " & chr(34) & "ObjectProperties" & chr(34) & ", " & chr(34) & "ObjectNote" & chr(34) & ")" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "ObjectName = Rhino.ObjectName (strObject)" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "'option: get bbox?" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "'option: get rhino render material?" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "" & vbCrLf
        ' Missing data comes back as Null; it is replaced with text so that the printed and copied
        ' rows show n/a instead of an empty field.
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "If IsNull(ObjectNote) Then" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "ObjectNote = " & chr(34) & "n/a" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "End If" & vbCrLf
        ' Without a material there is no lookup and no volume calculation, so the weight stays
        ' n/a.
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "If IsNull(ObjectMaterial) Then" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "ObjectMaterial = " & chr(34) & "unknown" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "ObjectWeight = " & chr(34) & "n/a" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "Else" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "" & vbCrLf
        ' Linear scan over MaterialOptions with Y kept in step, so arrDensity(Y) belongs to the
        ' matching key. If keys are duplicated, the last match wins.
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "Y=0" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "For Each TestMaterial In MaterialOptions" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "If ObjectMaterial = TestMaterial Then" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "Density = arrDensity(Y)" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "End If" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "Y=Y+1" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "Next" & vbTab & vbCrLf
        ' SurfaceVolume returns an array whose first element is the volume in cubic model units.
        ' For an object it cannot measure, the result is not an array and the weight stays n/a.
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "arrMP = Rhino.SurfaceVolume(strObject)" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "If IsArray(arrMP) Then" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "ObjectVolume = CStr(arrMP(0))" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "If IsNull(ObjectVolume) Then" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "ObjectWeight = " & chr(34) & "n/a" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "Else" & vbCrLf
        ' Compares against the sentinel. A density that the validation loop reset to 0 is numeric,
        ' so it falls through to the calculation and gives a weight of 0.
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "If Density = " & chr(34) & "not in table" & chr(34) & vbTab & "Then" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "ObjectWeight = " & chr(34) & "n/a" & chr(34) & vbTab & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "Else" & vbCrLf
        ' The volume text and density text are turned into numbers by the multiplication, and the
        ' result is rounded to five decimals.
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "ObjectWeight = ROUND((ObjectVolume * Density * TotalConversionFactor),5)" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "End If" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "End If" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "End If" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "End If" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "" & vbCrLf
        ' Unnamed objects appear as unnamed in both the printed row and the copied row.
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "If IsNull(ObjectName) Then" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "ObjectName = " & chr(34) & "unnamed" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "End If" & vbCrLf
        ' The command-line line adds labels and double tabs for readability. The clipboard row
        ' built next carries the same values in a fixed column order without labels.
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "TextChunk = " & chr(34) & "Name: " & chr(34) & " & ObjectName & CHR(9) & CHR(9) & " & chr(34) & "Material: " & chr(34) & " & ObjectMaterial & CHR(9) & CHR(9) & " & chr(34) & "Weight: " & chr(34) & " & ObjectWeight & " & chr(34) & " " & chr(34) & " & strWeightUnits & CHR(9) & CHR(9) & " & chr(34) & "Size: " & chr(34) & " & ObjectSize & CHR(9) & CHR(9) & " & chr(34) & "Note: " & chr(34) & " & ObjectNote & " & chr(34) & "   This data also copied to clipboard" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "Rhino.Print TextChunk" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "" & vbCrLf
        ' Six tab-separated fields in the same order as the header row. Excel splits pasted tabs
        ' into columns, so any change in order or count here must also be made in the header and
        ' in SendToExcel's 1 To 6 loops.
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "TextChunkForClipboard = ObjectName & CHR(9) & ObjectMaterial & CHR(9) & ObjectWeight & CHR(9) & strWeightUnits & CHR(9) & ObjectSize & CHR(9) & ObjectNote" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "" & vbCrLf
        ' The first object (Z=0) starts the table with the header row and later objects append to
        ' it, giving one header and then one line per object joined by vbCrLf. Three objects
        ' therefore produce four lines.
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "If Z>0 Then" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "CBtext = CBtext & vbCrLf & TextChunkForClipboard 'make all other lines after 2nd line" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "Else" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "CBtext = " & chr(34) & "Name" & chr(34) & " & CHR(9) & " & chr(34) & "Material" & chr(34) & " & CHR(9) & " & chr(34) & "Weight" & chr(34) & " & CHR(9) & " & chr(34) & "Units" & chr(34) & " & CHR(9) & " & chr(34) & "Size" & chr(34) & " & CHR(9) & " & chr(34) & "Notes" & chr(34) & " & vbCrLf & TextChunkForClipboard 'make first line and second line" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "End If" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "Z=Z+1" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "Next" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "" & vbCrLf
        ' The clipboard is filled before the Excel question because SendToExcel builds the sheet
        ' by pasting from the clipboard.
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "Rhino.ClipboardText CBtext" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "'ask about output to Excel?" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "Dim  WriteItToExcel" & vbCrLf
        ' Style 4 shows Yes and No buttons, and 6 is the value returned for Yes; any other answer
        ' skips Excel.
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "WriteItToExcel = Rhino.MessageBox(" & chr(34) & "Data has been copied to the clipboard.  Create excel worksheet, too?" & chr(34) & ", 4, " & chr(34) & "write to excel" & chr(34) & ")" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "If WriteItToExcel=6" & vbTab & "Then" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "SendToExcel CBtext, Z " & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "End If" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "" & vbCrLf
        ' This Else belongs to the empty-string check on the chosen unit, not to the object
        ' selection, so the message appears only when the list box returns an empty string.
        strScript = strScript & vbTab & vbTab & vbTab & "Else " & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "Rhino.Print " & chr(34) & "nothing selected" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & "End If" & vbCrLf
        strScript = strScript & vbTab & vbTab & "End If" & vbCrLf
        strScript = strScript & vbTab & "End If" & vbCrLf
        strScript = strScript & "End Sub" & vbCrLf
        ' Fills the sheet by pasting the clipboard at A1, so it depends on Rhino.ClipboardText
        ' having run just before it.
        strScript = strScript & "Sub SendToExcel(CBtext, Z)" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & "Dim LineAdder, X, PageTitle, app, wb, xlSheet" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & "' -------------------- Launch Excel --------------------" & vbCrLf
        strScript = strScript & vbTab & "'create excel object" & vbCrLf
        ' Starts a visible Excel instance through COM. CreateObject raises a script error if Excel
        ' is not registered on the machine.
        strScript = strScript & vbTab & "Set app = CreateObject(" & chr(34) & "Excel.Application" & chr(34) & ")" & vbCrLf
        strScript = strScript & vbTab & "app.Visible = True" & vbCrLf
        strScript = strScript & vbTab & "'Add a new workbook" & vbCrLf
        strScript = strScript & vbTab & "Set wb = app.workbooks.add" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & "With app.Worksheets (" & chr(34) & "Sheet1" & chr(34) & ")" & vbCrLf
        strScript = strScript & vbTab & vbTab & "Set xlSheet = app.Worksheets(" & chr(34) & "Sheet1" & chr(34) & ")" & vbCrLf
        strScript = strScript & vbTab & vbTab & "xlSheet.Activate 'The sheet needs to be active" & vbCrLf
        strScript = strScript & vbTab & vbTab & "xlSheet.Range(" & chr(34) & "A1" & chr(34) & ").Select" & vbCrLf
        strScript = strScript & vbTab & vbTab & "xlSheet.Paste" & vbCrLf
        strScript = strScript & vbTab & vbTab & "' --------------------------- format cells ---------------------------" & vbCrLf
        ' Row 1 holds the pasted header, so its six cells are made bold; six matches the field
        ' count of each clipboard row.
        strScript = strScript & vbTab & vbTab & "For X = 1 To 6" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & ".Cells(1, X).font.bold = True" & vbCrLf
        strScript = strScript & vbTab & vbTab & "Next" & vbCrLf
        strScript = strScript & vbTab & vbTab & "" & vbCrLf
        ' AutoFit runs after the paste so the column widths follow the pasted text.
        strScript = strScript & vbTab & vbTab & "For X = 1 To 6" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & ".Cells(1, X).EntireColumn.AutoFit" & vbCrLf
        strScript = strScript & vbTab & vbTab & "Next" & vbCrLf
        strScript = strScript & "            " & vbCrLf
        strScript = strScript & vbTab & "End With" & vbCrLf
        strScript = strScript & vbTab & "' ---------------------------- end format -----------------------------" & vbCrLf
        strScript = strScript & vbTab & "' Clean up" & vbCrLf
        ' Releasing the references leaves Excel open and visible with the new workbook; nothing is
        ' saved.
        strScript = strScript & vbTab & "Set wb = Nothing" & vbCrLf
        strScript = strScript & vbTab & "Set app = Nothing" & vbCrLf
        strScript = strScript & "End Sub" & vbCrLf
        ' Closes the parenthesis opened in the macro prefix, which ends the script argument.
        strScript = strScript & ")"
        ' Hands the whole macro to Rhino's command line to run.
        RMA.Rhino.RhUtil.RhinoApp().RunScript(strScript, 0)
        ' Reported whatever the script did, including cancellation or an unsupported unit system.
        Return RMA.Rhino.IRhinoCommand.result.success
    End Function
End Class
