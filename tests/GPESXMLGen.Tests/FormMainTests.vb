Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Xml
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives Form_Main as a user would, without showing it: showing it runs the expiry check,
''' which closes the program.
''' </summary>
Public Class FormMainTests
    ''' <summary>
    ''' Each test gets a fresh, randomly named output folder, because xUnit builds a new instance
    ''' per test. Projected() therefore sees only files written by the current test.
    ''' </summary>
    Private ReadOnly OutFolder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' The data files are copied beside the test assembly. The current directory is process-wide,
    ''' which is why the assembly attribute above turns off parallel tests.
    ''' </summary>
    Private Shared ReadOnly DataFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")

    Public Sub New()
        Directory.CreateDirectory(OutFolder)
        ' The data files are named relative to the current folder.
        Environment.CurrentDirectory = DataFolder
    End Sub

    ''' <summary>
    ''' Calls a private instance handler by its exact name, passing the form as sender and
    ''' EventArgs.Empty when no args are given. A misspelt name makes GetMethod return Nothing, so
    ''' Invoke then fails.
    ''' </summary>
    Private Shared Sub Raise(form As Form_Main, handler As String, Optional e As EventArgs = Nothing)
        GetType(Form_Main).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {form, If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>
    ''' Runs the Load handler without Show. The output folder is given with a trailing backslash,
    ''' the same form the folder picker produces in the picker test.
    ''' </summary>
    Private Function Loaded() As Form_Main
        Dim form As New Form_Main()
        Raise(form, "Form_Main_Load")
        form.tbxSchemaFile.Text = "GPES-E-Q-QR.xsd"
        form.tbxOutputLocation.Text = OutFolder & "\"
        Return form
    End Function

    ''' <summary>
    ''' Only the projector is ticked, so Go runs projection alone. A form can be passed in so a test
    ''' can arrange things on it first, such as a pending Answer. The prefix "12" comes out padded
    ''' to "012" in the NHS numbers checked below.
    ''' </summary>
    Private Function Project(input As String, patients As String, gps As String, Optional xmlType As String = "FF", Optional form As Form_Main = Nothing) As Form_Main
        form = If(form, Loaded())
        form.pubstrXMLtype = xmlType
        form.tbxInputFile.Text = input
        form.tbxNumberPatients.Text = patients
        form.tbxFirst3NHSNumber.Text = "12"
        form.tbxListofGPs.Text = gps
        form.cbxRunProjector.Checked = True
        Raise(form, "btnGo_Click")
        Return form
    End Function

    ''' <summary>
    ''' Answers the next modal window, a file dialog or a message box, with the result. Until it
    ''' opens, each tick runs beforeAsked once.
    ''' </summary>
    Private Shared Sub Answer(result As DialogResult, Optional beforeAsked As Action = Nothing)
        ' A Windows Forms timer ticks through the UI message loop. It can only fire while the
        ' handler under test pumps messages, for example inside a modal dialog's loop, so Answer
        ' must be called before Raise.
        Dim timer As New Timer() With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                ' Any open form reporting Modal is taken as the window to answer.
                Dim dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(open) open.Modal)
                If dialog IsNot Nothing Then
                    timer.Stop()
                    ' Setting DialogResult on a modal form closes it, and ShowDialog returns that
                    ' value to the handler.
                    dialog.DialogResult = result
                ElseIf beforeAsked IsNot Nothing Then
                    ' Runs on the first tick that finds no modal window and is then cleared, so it
                    ' happens at most once.
                    beforeAsked()
                    beforeAsked = Nothing
                End If
            End Sub
        timer.Start()
    End Sub

    Private Function Projected() As String()
        ' Matches the naming the projector uses, for example "freeform.xml - projected to 7
        ' patients 3 practices on <date>.xml".
        Return Directory.GetFiles(OutFolder, "* - projected to *")
    End Function

    ''' <summary>Writes freeform.xml with one piece of text replaced, as a faulty input.</summary>
    Private Function FreeformWith(find As String, replacement As String) As String
        ' The faulty copy goes to the temp folder, so the shared freeform.xml is left untouched.
        Dim input = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".xml")
        ' String.Replace is case-sensitive and replaces every occurrence of the text.
        File.WriteAllText(input, File.ReadAllText("freeform.xml").Replace(find, replacement))
        Return input
    End Function

    ''' <summary>
    ''' Finds the handler by the convention "&lt;control name&gt;_Validating". It returns True when
    ''' the handler set Cancel, meaning the value was refused.
    ''' </summary>
    Private Shared Function Refused(form As Form_Main, box As TextBox, value As String) As Boolean
        box.Text = value
        Dim e As New CancelEventArgs()
        Raise(form, box.Name & "_Validating", e)
        Return e.Cancel
    End Function

    <Fact>
    Public Sub Start_ShowsTitleAndVersion_AndNoDateServerMeansExpired()
        Dim form = Loaded()
        Assert.Equal("GPES XML Projector for GP2DRS (Freeform format)", form.Text)
        Assert.Equal("(c) 2015 www.vendor.example - v" & Application.ProductVersion, form.ToolStripStatusLabel1.Text)
        ' With no date server reachable, GetServerDateTime gives Date.MaxValue, which this test
        ' treats as the expired case.
        Assert.Equal(Date.MaxValue, form.GetServerDateTime())
    End Sub

    <Fact>
    Public Sub ValidateTheSchema_LogsNamespaceNameAndEachInclude()
        Dim form = Loaded()
        ' This schema has two includes, numbered from 1 in the log. The first exists and the
        ' second does not.
        form.tbxSchemaFile.Text = "missing-include.xsd"
        form.cbxValidateTheSchema.Checked = True
        Raise(form, "btnGo_Click")
        Dim log = form.tbxDisplayWindow.Text
        Assert.Contains("Schema TargetNamespace = [urn:test:gpes-e-q-qr]", log)
        Assert.Contains("Schema Source URI      = [missing-include.xsd]", log)
        Assert.Contains("No. of included files = [2]", log)
        Assert.Contains("Included file (1) = ./types.xsd - Found OK", log)
        Assert.Contains("*** Unable to find Included file (2) = absent.xsd", log)
        Assert.Contains("----- end of schema file (.xsd) validation processing -----", log)

        ' From another folder, an include is looked for beside the schema.
        Environment.CurrentDirectory = OutFolder
        ' From OutFolder the relative include ./types.xsd can only be found by resolving it beside
        ' the schema's full path.
        form.tbxSchemaFile.Text = Path.Combine(DataFolder, "GPES-E-Q-QR.xsd")
        ' The log is cleared so the next check sees only the second run.
        form.tbxDisplayWindow.Text = ""
        Raise(form, "btnGo_Click")
        Assert.Contains("Included file (1) = ./types.xsd - Found OK", form.tbxDisplayWindow.Text)
    End Sub

    <Fact>
    Public Sub ValidateInputFile_LogsErrorsAndFaults()
        Dim logs As New List(Of String)
        Dim elsewhere = {Path.Combine(DataFolder, "GPES-E-Q-QR.xsd"), Path.Combine(DataFolder, "invalid.xml")}
        ' The four pairs give, in order: a valid input, an input with a bad NHS number, a missing
        ' schema, and the second pair again by full paths. logs(i) holds the log for pair i.
        For Each files In {({"GPES-E-Q-QR.xsd", "freeform.xml"}), ({"GPES-E-Q-QR.xsd", "invalid.xml"}), ({"absent.xsd", "freeform.xml"}), elsewhere}
            ' The last pair is given by full paths from another folder.
            If files Is elsewhere Then Environment.CurrentDirectory = OutFolder
            Dim form = Loaded()
            form.tbxSchemaFile.Text = files(0)
            form.tbxInputFile.Text = files(1)
            form.cbxValidateInputFileToSchema.Checked = True
            Raise(form, "btnGo_Click")
            logs.Add(form.tbxDisplayWindow.Text)
        Next
        Assert.DoesNotContain("ERROR:", logs(0))
        Assert.Contains("----- end of input file (.xml) validation to schema (.xsd) processing -----", logs(0))
        Assert.Matches("ERROR: .*PatientTable.NHS-Number", logs(1))
        Assert.Contains("Critical Fault: [", logs(2))
        ' A missing schema ends in a Critical Fault before the end-of-processing marker is
        ' written.
        Assert.DoesNotContain("----- end of input file", logs(2))
        Assert.Matches("ERROR: .*PatientTable.NHS-Number", logs(3))
    End Sub

    <Fact>
    Public Sub RunProjector_WritesOneBlockPerPracticeWithRecordsReplaced()
        ' Seven patients over three practices. The test expects them split 1, 3 and 3, in the
        ' order the practices are listed.
        Dim form = Project("freeform.xml", "7", "A1" & vbCrLf & "B2" & vbCrLf & "C3")
        Assert.Contains("----- end of input file projected to output file processing -----", form.tbxDisplayWindow.Text)
        Dim output = Assert.Single(Projected())
        Assert.Equal("freeform.xml - projected to 7 patients 3 practices on " & Date.Now.ToString("yyyy-MM-dd") & ".xml", Path.GetFileName(output))

        Dim doc As New XmlDocument()
        doc.Load(output)
        Dim blocks As New List(Of String)
        Dim patient = 0
        For Each block As XmlElement In doc.GetElementsByTagName("query-results")
            Assert.StartsWith(Date.Now.ToString("yyyy-MM-dd"), block.GetAttribute("issue-date-time"))
            ' Record ids restart at 3 in every practice block and rise by one per record.
            Dim rid = 3
            For Each record As XmlElement In block.GetElementsByTagName("freeform-record")
                patient += 1
                Assert.Equal(rid.ToString(), record.GetAttribute("rid"))
                ' The patient count runs on across blocks. For example, the fifth record overall
                ' gets "012" & "0000005".
                Assert.Equal("012" & patient.ToString("0000000"), record("PatientTable.NHS-Number").InnerText)
                Assert.Equal(block.GetAttribute("practice-id"), record("PatientTable.Practice").InnerText)
                ' Every sample record is copied in turn.
                Assert.Equal("R" & ((patient - 1) Mod 3 + 1) & "-" & rid, record("PatientTable.Reference").InnerText)
                rid += 1
            Next
            ' Records in a block equal the last rid minus 3, giving "A1:1", "B2:3" and "C3:3".
            blocks.Add(block.GetAttribute("practice-id") & ":" & (rid - 3))
        Next
        Assert.Equal({"A1:1", "B2:3", "C3:3"}, blocks)
    End Sub

    <Fact>
    Public Sub RunProjector_PatientLevelReplacesAttributes()
        ' With the "PL" type, the values replaced are attributes of patient-level-record rather
        ' than child elements.
        Project("patient-level.xml", "4", "P1", "PL")
        Dim doc As New XmlDocument()
        doc.Load(Assert.Single(Projected()))
        Dim records As New List(Of String)
        For Each record As XmlElement In doc.GetElementsByTagName("patient-level-record")
            records.Add(String.Join(" ", record.GetAttribute("rid"), record.GetAttribute("nhs-number"), record.GetAttribute("practice"), record.GetAttribute("reference")))
        Next
        ' The references alternate between two prefixes, each carrying that record's rid, while
        ' NHS numbers and the practice are replaced.
        Assert.Equal({"3 0120000001 P1 P1-3", "4 0120000002 P1 P2-4", "5 0120000003 P1 P1-5", "6 0120000004 P1 P2-6"}, records)
    End Sub

    <Fact>
    Public Sub RunProjector_SkipsGPLinesThatAreNotOneToSixLettersOrDigits()
        ' "ABCDEFG" is seven characters, " A1 " has spaces, "A-1" has a hyphen and the empty line
        ' has nothing. All four are skipped, leaving only B2, so the file name says "1 practices".
        Project("freeform.xml", "2", String.Join(vbCrLf, "ABCDEFG", " A1 ", "A-1", "", "B2"))
        Dim output = Assert.Single(Projected())
        Assert.Contains(" 1 practices ", output)
        Dim doc As New XmlDocument()
        doc.Load(output)
        Dim block = CType(Assert.Single(doc.GetElementsByTagName("query-results")), XmlElement)
        Assert.Equal("B2", block.GetAttribute("practice-id"))
    End Sub

    <Fact>
    Public Sub RunProjector_InputLackingASegmentLogsFaultAndWritesNoFile()
        ' Each case pairs the text made absent from freeform.xml with the fault expected in the
        ' log. Replacing "freeform-record" removes every record.
        Dim cases = {
            ({"</query-results-records>", "Critical Fault: Input XML file does not appear to contain an essential segment - </Query-Results-Records>"}),
            ({"freeform-record", "Critical Fault: Input XML file does not appear to contain any 'Freeform' records"})}
        For Each c In cases
            Dim form = Project(FreeformWith(c(0), "other"), "3", "A1")
            Assert.Contains(c(1), form.tbxDisplayWindow.Text)
            ' A fault must stop the run before any output file is written.
            Assert.Empty(Projected())
        Next
    End Sub

    <Fact>
    Public Sub StopThenClear_EmptiesTheLog()
        Dim form = Loaded()
        form.tbxDisplayWindow.Text = "a line" & vbCrLf
        ' With nothing running, the first press only turns the button into Clear and leaves the
        ' log alone. The second press empties the log and restores Stop.
        Raise(form, "btnStop_Click")
        Assert.Equal("Clear", form.btnStop.Text)
        Assert.Equal("a line" & vbCrLf, form.tbxDisplayWindow.Text)
        Raise(form, "btnStop_Click")
        Assert.Equal("Stop", form.btnStop.Text)
        Assert.Equal("", form.tbxDisplayWindow.Text)
    End Sub

    <Fact>
    Public Sub Pickers_FilterTheirFiles_FlagAWrongType_EndAFolderWithABackslash()
        Dim form = Loaded()
        form.tbxSchemaFile.Text = "freeform.xml"
        ' The picker blocks in a modal dialog, so the OK answer is queued first. The box still
        ' holds an .xml name, which the schema picker flags.
        Answer(DialogResult.OK)
        Raise(form, "tbxSchemaFile_DoubleClick")
        Assert.Equal("Schema Files (*.xsd)|*.xsd", form.OpenFileDialog1.Filter)
        Assert.Equal("Please select a valid .XSD schema file", form.ErrorProvider1.GetError(form.tbxSchemaFile))

        form.tbxInputFile.Text = "freeform.xml"
        Answer(DialogResult.OK)
        Raise(form, "tbxInputFile_DoubleClick")
        Assert.Equal("Input Files (*.xml)|*.xml", form.OpenFileDialog1.Filter)
        ' A fitting file type keeps its text and leaves no error.
        Assert.Equal("freeform.xml", form.tbxInputFile.Text)
        Assert.Equal("", form.ErrorProvider1.GetError(form.tbxInputFile))

        form.tbxOutputLocation.Text = OutFolder
        Answer(DialogResult.OK)
        Raise(form, "tbxOutputLocation_DoubleClick")
        ' The folder picker adds a trailing backslash to the chosen folder.
        Assert.Equal(OutFolder & "\", form.tbxOutputLocation.Text)
        Assert.Equal("", form.ErrorProvider1.GetError(form.tbxOutputLocation))
    End Sub

    <Fact>
    Public Sub StopAnsweredNo_EndsTheRunEarlyWithTheFileWhole()
        Dim form = Loaded()
        ' On the first tick, before any dialog is open, Stop is pressed while the run is in
        ' progress. The dialog that follows is answered No.
        Answer(DialogResult.No, Sub() Raise(form, "btnStop_Click"))
        ' 200000 patients keeps the run going long enough for the Stop to arrive mid-run.
        Project("freeform.xml", "200000", "A1", form:=form)
        Assert.Contains("----- end of input file projected to output file processing -----", form.tbxDisplayWindow.Text)
        Dim doc As New XmlDocument()
        doc.Load(Assert.Single(Projected()))
        Dim records = doc.GetElementsByTagName("freeform-record")
        ' At least one record and fewer than all 200000 show the run ended early, and the file
        ' still loads as valid XML.
        Assert.InRange(records.Count, 1, 199999)
    End Sub

    <Fact>
    Public Sub FieldChecks_RefuseValuesOutsideTheirRange()
        Dim form = Loaded()
        ' Zero is below the range 1 to 9,999,999, so Validating cancels and sets the error.
        Assert.True(Refused(form, form.tbxNumberPatients, "0"))
        Assert.Equal("Please enter a number between 1 and 9,999,999", form.ErrorProvider1.GetError(form.tbxNumberPatients))
        Assert.False(Refused(form, form.tbxNumberPatients, "9999999"))
        ' The Validated handler clears the error once a value is accepted.
        Raise(form, "tbxNumberPatients_Validated")
        Assert.Equal("", form.ErrorProvider1.GetError(form.tbxNumberPatients))

        ' "1000" has four digits and falls outside 001 to 999, while "1" falls inside it.
        Assert.True(Refused(form, form.tbxFirst3NHSNumber, "1000"))
        Assert.StartsWith("Please enter a number between 001 & 999", form.ErrorProvider1.GetError(form.tbxFirst3NHSNumber))
        Assert.False(Refused(form, form.tbxFirst3NHSNumber, "1"))
        Raise(form, "tbxFirst3NHSNumber_Validated")
        Assert.Equal("", form.ErrorProvider1.GetError(form.tbxFirst3NHSNumber))
    End Sub
End Class
