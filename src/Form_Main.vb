Imports System.IO
Imports System.Xml
Imports System.Xml.Schema
Imports System.Text.RegularExpressions

''' <summary>
''' Main window. It picks the schema, the sample file and the output folder, then validates and
''' projects the sample to the requested number of patients and practices.
''' </summary>
Public Class Form_Main
    Public pubstrXMLtype As String = "FF" '"PL" - for patient-level and "FF" - for freeform XML

    Public cancelclick As Boolean = False


    Private Sub Form_Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load always sets Freeform, so the "PL" branches run only if pubstrXMLtype is changed
        ' after Load.
        pubstrXMLtype = "FF" '"PL" - for patient-level and "FF" - for freeform XML
        If pubstrXMLtype = "PL" Then
            Me.Text = "GPES XML Projector for GP2DRS (Patient-level format)"
        Else
            Me.Text = "GPES XML Projector for GP2DRS (Freeform format)"
        End If
        ToolStripStatusLabel1.Text &= " - v" & Application.ProductVersion
    End Sub

    Private Sub Form_Main_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim ExpiryDate As String = "2015-09-30 23:59:00"
        Try
            ' Comparing the Date with the String makes VB convert the string to a Date. Any
            ' exception here, including a failed conversion, also closes the application.
            If Me.GetServerDateTime > ExpiryDate Then
                MsgBox("Unfortunately this application has passed it's expiry date." & vbCrLf & vbCrLf & "For more information email support@vendor.example", MsgBoxStyle.Critical, "Ooops...")
                Application.Exit()
            End If
        Catch ex As Exception
            MsgBox("Unfortunately this application has passed it's expiry date." & vbCrLf & vbCrLf & "For more information email support@vendor.example", MsgBoxStyle.Critical, "Ooops...")
            Application.Exit()
        End Try

    End Sub


    Private Sub lnkInputFile_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkInputFile.LinkClicked
        MO_SelectInputFile()
    End Sub
    Private Sub tbxInputFile_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxInputFile.DoubleClick
        MO_SelectInputFile()
    End Sub

    Private Sub MO_SelectInputFile()
        ' OpenFileDialog1 is shared with the schema picker, so the filter is set on every call.
        OpenFileDialog1.Filter = "Input Files (*.xml)|*.xml"

        Try
            If tbxInputFile.Text = "" Then
                OpenFileDialog1.InitialDirectory = Application.StartupPath
                OpenFileDialog1.FileName = ""
            Else
                OpenFileDialog1.FileName = IO.Path.GetFileName(tbxInputFile.Text)
            End If
        Catch ex As Exception
            OpenFileDialog1.InitialDirectory = Application.StartupPath
        End Try

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then tbxInputFile.Text = OpenFileDialog1.FileName

        If IO.Path.GetExtension(tbxInputFile.Text).ToUpper = ".XML" Then
            ErrorProvider1.SetError(tbxInputFile, "")
        Else
            ErrorProvider1.SetError(tbxInputFile, "Please select a valid .XML Input file")
        End If

        ' Paths under the startup folder are shown relative. For example, a file in its "data"
        ' subfolder becomes ".\data\x.xml".
        If Strings.Left(tbxInputFile.Text, Len(Application.StartupPath)) = Application.StartupPath Then
            tbxInputFile.Text = "." & Strings.Right(tbxInputFile.Text, Len(tbxInputFile.Text) - Len(Application.StartupPath))
        End If


    End Sub

    Private Sub lnkSchemaFile_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSchemaFile.LinkClicked
        MO_SelectSchemaFile()
    End Sub
    Private Sub tbxSchemaFile_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxSchemaFile.DoubleClick
        MO_SelectSchemaFile()
    End Sub

    Private Sub MO_SelectSchemaFile()
        OpenFileDialog1.Filter = "Schema Files (*.xsd)|*.xsd"

        Try
            If tbxSchemaFile.Text = "" Then
                OpenFileDialog1.InitialDirectory = Application.StartupPath
                OpenFileDialog1.FileName = ""
            Else
                OpenFileDialog1.FileName = IO.Path.GetFileName(tbxSchemaFile.Text)
            End If
        Catch ex As Exception
            OpenFileDialog1.InitialDirectory = Application.StartupPath
        End Try

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then tbxSchemaFile.Text = OpenFileDialog1.FileName

        If IO.Path.GetExtension(tbxSchemaFile.Text).ToUpper = ".XSD" Then
            ErrorProvider1.SetError(tbxSchemaFile, "")
        Else
            ErrorProvider1.SetError(tbxSchemaFile, "Please select a valid .XSD schema file")
        End If

        If Strings.Left(tbxSchemaFile.Text, Len(Application.StartupPath)) = Application.StartupPath Then
            tbxSchemaFile.Text = "." & Strings.Right(tbxSchemaFile.Text, Len(tbxSchemaFile.Text) - Len(Application.StartupPath))
        End If

    End Sub

    Private Sub lnkOutputLocation_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkOutputLocation.LinkClicked
        MO_OutputLocation()
    End Sub
    Private Sub tbxOutputLocation_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxOutputLocation.DoubleClick
        MO_OutputLocation()
    End Sub
    Private Sub MO_OutputLocation()
        FolderBrowserDialog1.SelectedPath = tbxOutputLocation.Text
        FolderBrowserDialog1.ShowDialog()
        tbxOutputLocation.Text = FolderBrowserDialog1.SelectedPath

        ' Only an existing folder gets the trailing backslash. Otherwise the error icon stays on
        ' the box.
        If My.Computer.FileSystem.DirectoryExists(tbxOutputLocation.Text) Then
            ErrorProvider1.SetError(tbxOutputLocation, "")
            If Len(tbxOutputLocation.Text) > 0 Then
                If Strings.Right(tbxOutputLocation.Text, 1) <> "\" Then
                    tbxOutputLocation.Text &= "\"
                End If
            End If
        Else
            ErrorProvider1.SetError(tbxOutputLocation, "In order to write the Output files, we must have a valid folder - double-click this box to select an output folder")
        End If
    End Sub


    ''' <summary>
    ''' All three steps run in order on every click. Each returns False when its box is unticked,
    ''' and a step's closing line is logged only when it returns True.
    ''' </summary>
    Private Sub btnGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGo.Click
        'this runs the main processing
        'this subroutine calls other processing subroutines and handles errors from them
        Dim bln1 As Boolean

        ' A Stop or Clear click from an earlier run leaves cancelclick True. Resetting it here
        ' keeps that click from interrupting this run.
        cancelclick = False
        btnStop.Text = "Stop"

        ' 1. validate the schema 
        bln1 = MO_ValidateTheSchema()
        If bln1 = True Then
            tbxDisplayWindow.Text &= "----- end of schema file (.xsd) validation processing -----" & vbCrLf
        End If


        ' 2. validate the input file to the schema
        bln1 = MO_ValidateSchema()
        If bln1 = True Then
            tbxDisplayWindow.Text &= "----- end of input file (.xml) validation to schema (.xsd) processing -----" & vbCrLf
        End If

        ' 3. project the input file to the output
        bln1 = MO_Process()
        If bln1 = True Then
            tbxDisplayWindow.Text &= "----- end of input file projected to output file processing -----" & vbCrLf
        End If

        ProgressBar1.Value = 0
    End Sub

    ''' <summary>
    ''' Every click sets cancelclick. A click while the button reads Clear also empties the log.
    ''' </summary>
    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        cancelclick = True
        If btnStop.Text = "Stop" Then
            btnStop.Text = "Clear"
        Else
            tbxDisplayWindow.Text = ""
            btnStop.Text = "Stop"
        End If
    End Sub

    ''' <summary>
    ''' Splits the sample into the text before the results, the results header, the records and the
    ''' closing text. For each patient it writes a copy of the next sample record with rid, NHS
    ''' number, practice and reference replaced, in one &lt;query-results&gt; block per practice.
    ''' Returns False when the box is unticked or a problem is reported.
    ''' </summary>
    Private Function MO_Process() As Boolean
        MO_Process = False

        Dim j, k, m, n, p, q, u, w As Integer
        Dim t As Double
        Dim str1, str2, str3, str1G, str2L As String
        Dim remainderstr As String


        'first do some preparation work
        'this is to give the ProgressBar a maximum value the same as the number of Patient records AND to set a step value to 1% of that number for increments

        ProgressBar1.Maximum = Val(tbxNumberPatients.Text)
        ProgressBar1.Step = Val(tbxNumberPatients.Text) / 100

        'this is for the heading required for the file
        '(<?xml version="1.0" encoding="utf-8"?>
        'and
        '<query-results xsi:noNamespaceSchemaLocation="GPES-E-Q-QR.xsd" xmlns:xsi="http://www.w3.org/2001/XMLSchema-instance">
        'and (the first part of )
        '       <query-results-records query-type="GPES-E-QUERY-TYPE-0" query-name="Q-GP-000001" query-period="201505"
        'and
        '           <freeform-record rid="1">

        n = 0
        str1 = ""
        p = 0
        str2 = ""
        j = 0
        str3 = ""
        k = 0
        m = 0
        remainderstr = ""

        ' There are 1000 slots (0 to 999). A sample with more records raises an out-of-range
        ' exception, which the Catch below reports as an unsuitable input file.
        Dim strMarker(999) As String '(this is used to hold the <patient-level-record /> details )
        Dim str1L As String = ""
        Dim str1H As String = ""
        Dim n3 As Integer = 0
        Dim r3 As Integer = 0

        If cbxRunProjector.Checked = False Then
            Exit Function
        End If


        'MO_Process() should be called by the parent program or form in an appropriate place when
        'it is time to run the projection to use the information provided in the interface options.

        'first do some basic error checks
        '    - check that the Input file and the Schema file exist
        '    - if it is specified that the Schema file has to be validated, then raise that subroutine - [MO_ValidateTheSchema()]
        '        - handle errors
        '    - if it is specified that the Input file will be validated against the Schema file, then raise that subroutine - [MO_ValidateSchema()]
        '        - handle errors
        '    - [MO_Process()] should only run if schema validation (if ticked) and file to schema validation (if ticked) is successful
        '    - if it is specified that the XML file will be projected, then Lets got to work !


        If My.Computer.FileSystem.FileExists(tbxInputFile.Text) = True Then
            tbxDisplayWindow.Text &= "Projecting file:" & vbCrLf

            Dim OutputFile01 As StreamWriter = Nothing
            Try
                'check the GP NACs codes and create array of valid ones
                Dim regexGP As New Regex("^[a-zA-Z0-9]+$") 'any sequence of alphanumeric characters (will do for GPES)

                Dim k1 As Integer = -1
                Dim GParray(9999) As String

                For Each Line As String In tbxListofGPs.Lines
                    ' A line counts only if it is 1 to 6 characters after trimming and, as typed,
                    ' made only of letters and digits. A line with surrounding spaces fails the
                    ' pattern.
                    If Len(Trim$(Line)) > 0 And Len(Trim$(Line)) < 7 Then
                        If (regexGP.IsMatch(Line)) Then
                            k1 += 1
                            ' Past 10000 codes, each later code overwrites index 9999, so the
                            ' practice count stops at 10000.
                            If k1 > 9999 Then
                                k1 = 9999
                            End If
                            GParray(k1) = Line
                        End If
                    End If
                Next Line

                ' k1 stays -1 when no line qualifies. Elsewhere k1 + 1 is the number of practices.
                If k1 < 0 Then
                    MsgBox("Couldn't find at least one valid GP code" & vbCrLf & vbCrLf & "Please check the list and try again.", MsgBoxStyle.OkOnly, "Ooops...")
                    MO_Process = False
                    Exit Function
                End If

                Dim strOut, strIn2, strIn3, strRemainder2 As String
                Dim FileD As System.IO.StreamReader

                ' The output name carries the input name, patient count, practice count and
                ' today's date, so runs on another day do not replace each other.
                strOut = Path.GetFileName(tbxInputFile.Text) & " - projected to " & tbxNumberPatients.Text & " patients " & (k1 + 1).ToString & " practices on " & String.Format("{0:yyyy-MM-dd}", DateTime.Now) & ".xml"
                strIn3 = ""
                FileD = New System.IO.StreamReader(tbxInputFile.Text)

                Try
                    strRemainder2 = FileD.ReadToEnd
                    ' The lower-case copy is used only for searching, so tag names match in any
                    ' case while the output keeps the original case.
                    strIn2 = strRemainder2.ToLower

                    strIn3 = "<query-results"
                    ' IndexOf is 0-based but Mid is 1-based, so Mid(strIn2, n, 1) reads the
                    ' character just before the match. The backward searches below rely on this
                    ' one-character shift. Positions found in the lower-case copy are applied to
                    ' the original text.
                    n = strIn2.IndexOf(strIn3, 0)
                    r3 = n

                    'now find the last ">" before "<query-results"
                    If n > 0 Then
                        Dim bln1 As Boolean = False
                        Dim j2 As Integer = n
                        Do While bln1 = False Or j2 < 1
                            If Mid(strIn2, j2, 1) = ">" Then
                                j2 = j2 + 1
                                bln1 = True
                            Else
                                j2 = j2 - 1
                                If j2 < 1 Then
                                    'critical fault...
                                    tbxDisplayWindow.Text &= "Critical Fault: Input XML file does not appear to contain an essential segment - <Query-Results" & vbCrLf
                                    tbxDisplayWindow.Text &= "----- Processing Stopped ----- This fault must be addressed before continuing" & vbCrLf
                                    MO_Process = False
                                    Exit Function
                                End If
                            End If
                        Loop
                        If j2 > 0 Then n = j2
                        ' Example: if the ">" before "<query-results" is at 0-based 38 and the tag
                        ' starts at 0-based 40, the walk stops with n = 40. str1 takes characters
                        ' 0 to 38, ending with that ">". str1H takes only character 39, the gap
                        ' before "<query-results".
                        str1 = Strings.Left(strRemainder2, n - 1)
                        str1H = Mid(strRemainder2, n, r3 - n + 1)

                    Else
                        'critical fault...
                        tbxDisplayWindow.Text &= "Critical Fault: Input XML file does not appear to contain an essential segment - <Query-Results" & vbCrLf
                        tbxDisplayWindow.Text &= "----- Processing Stopped ----- This fault must be addressed before continuing" & vbCrLf
                        MO_Process = False
                        Exit Function
                    End If

                    'this next line marks the point at which all further <patient-level-record> segments will be deleted...
                    If pubstrXMLtype = "PL" Then
                        strIn3 = "<patient-level-record rid="
                    Else
                        strIn3 = "<freeform-record rid="
                    End If

                    p = strIn2.IndexOf(strIn3, 0)
                    ' -1 means the record tag is absent. A record at position 0 is also rejected,
                    ' since the results header must come first.
                    If p < 1 Then
                        'fault...
                        If pubstrXMLtype = "PL" Then
                            tbxDisplayWindow.Text &= "Critical Fault: Input XML file does not appear to contain any 'Patient-Level' records" & vbCrLf
                            tbxDisplayWindow.Text &= "----- Processing Stopped ----- This fault must be addressed before continuing" & vbCrLf
                        Else
                            tbxDisplayWindow.Text &= "Critical Fault: Input XML file does not appear to contain any 'Freeform' records" & vbCrLf
                            tbxDisplayWindow.Text &= "----- Processing Stopped ----- This fault must be addressed before continuing" & vbCrLf
                        End If
                        MO_Process = False
                        Exit Function
                    End If

                    'store the header from <query-results up to (but not including) the first record
                    str2 = Mid(strRemainder2, n + Len(str1H), p - n - Len(str1H) + 1)

                    strIn3 = "</query-results-records>"
                    j = strIn2.IndexOf(strIn3, 0)
                    If j > 0 Then
                        Dim bln1 As Boolean = False
                        Dim k2 As Integer = j
                        Do While bln1 = False Or k2 < 1
                            If Mid(strIn2, k2, 1) = ">" Then
                                k2 = k2 + 1
                                bln1 = True
                            Else
                                k2 = k2 - 1
                                If k2 < 1 Then
                                    'critical fault...
                                    tbxDisplayWindow.Text &= "Critical Fault: Input XML file does not appear to contain an essential segment - </Query-Results-Records>" & vbCrLf
                                    tbxDisplayWindow.Text &= "----- Processing Stopped ----- This fault must be addressed before continuing" & vbCrLf
                                    MO_Process = False
                                    Exit Function
                                End If
                            End If
                        Loop
                        If k2 > 0 Then j = k2
                    Else
                        'critical fault...
                        tbxDisplayWindow.Text &= "Critical Fault: Input XML file does not appear to contain an essential segment - </Query-Results-Records>" & vbCrLf
                        tbxDisplayWindow.Text &= "----- Processing Stopped ----- This fault must be addressed before continuing" & vbCrLf
                        MO_Process = False
                        Exit Function
                    End If

                    strIn3 = "</query-results>"
                    k = strIn2.IndexOf(strIn3, 0)
                    If k > 0 Then
                        ' k is the 0-based start of the 16-character "</query-results>". Adding 17
                        ' (16 plus one for the 0-based to 1-based shift) makes str3 run from just
                        ' after the last record through the final ">" of that tag.
                        str3 = Mid(strRemainder2, j, k - j + 17)
                    Else
                        'critical fault...
                        tbxDisplayWindow.Text &= "Critical Fault: Input XML file does not appear to contain an essential segment - </Query-Results>" & vbCrLf
                        tbxDisplayWindow.Text &= "----- Processing Stopped ----- This fault must be addressed before continuing" & vbCrLf
                        MO_Process = False
                        Exit Function
                    End If

                    strIn3 = "</gpes-e-q-qr-message>"
                    m = strIn2.IndexOf(strIn3, 0)
                    If m > 0 Then
                        Dim bln1 As Boolean
                        Dim l2 As Integer
                        bln1 = False
                        l2 = m

                        ' This walks back from the message's closing tag, so it finds the last
                        ' "</query-results>". k above found the first one. With a single results
                        ' block both are the same.
                        Do While bln1 = False Or l2 < 1
                            If Mid$(strIn2, l2, 16) = "</query-results>" Then
                                bln1 = True
                            Else
                                l2 = l2 - 1
                                If l2 < 1 Then
                                    'critical fault...
                                    tbxDisplayWindow.Text &= "Critical Fault: Input XML file does not appear to contain an essential segment - </Query-Results>" & vbCrLf
                                    tbxDisplayWindow.Text &= "----- Processing Stopped ----- This fault must be addressed before continuing" & vbCrLf
                                End If
                            End If
                        Loop

                        If l2 > 0 Then m = l2

                        ' l2 is the 1-based start of that "</query-results>", and m + 15 is the
                        ' count of characters up to its final ">". So remainderstr starts right
                        ' after it and keeps the closing message tag and anything after.
                        remainderstr = Microsoft.VisualBasic.Right(strRemainder2, Len(strRemainder2) - (m + 15))
                    Else
                        'critical fault...
                        tbxDisplayWindow.Text &= "Critical Fault: Input XML file does not appear to contain an essential segment - </GPES-E-Q-QR-Message>" & vbCrLf
                        tbxDisplayWindow.Text &= "----- Processing Stopped ----- This fault must be addressed before continuing" & vbCrLf
                        MO_Process = False
                        Exit Function
                    End If

                    'next lines will remove the <patient-level record> segments ready to build:
                    '(this next line finds the first occurence of <patient-level-record> and stores the previous information)

                    str1G = Mid$(strRemainder2, p + 1, Len(strRemainder2) - (Len(strRemainder2) - j) - p - 1)
                    str2L = str1G.ToLower

                    Dim blnfinished As Boolean = False
                    Dim strfinder As String = ""
                    If pubstrXMLtype = "PL" Then
                        strfinder = "<patient-level-record"
                    Else
                        strfinder = "<freeform-record"
                    End If
                    Do Until blnfinished = True
                        ' Searching from offset 10 skips the record tag at the very start of
                        ' str1G, so the match is the next record's opening tag.
                        If str2L.IndexOf(strfinder, 10) < 1 Then
                            strMarker(q) = str1G
                        Else
                            strMarker(q) = Strings.Left(str1G, str2L.IndexOf(strfinder, 10))
                        End If

                        ' Only the first record sets str1L, the text after its last ">" (the
                        ' separator between records), and n3, its length.
                        If q = 0 Then
                            If Len(strMarker(q)) > 0 And Strings.Right(Len(strMarker(q)), 1) <> ">" Then
                                Dim blnfinished3 As Boolean = False
                                Dim n4 As Integer = Len(strMarker(q))
                                Do While blnfinished3 = False Or n4 < 1
                                    If Mid$(strMarker(q), n4, 1) = ">" Then
                                        blnfinished3 = True
                                    Else
                                        n4 = n4 - 1
                                    End If
                                Loop
                                If n4 > 0 Then
                                    str1L = Microsoft.VisualBasic.Right(strMarker(q), Len(strMarker(q)) - n4)
                                    n3 = Len(str1L)
                                End If
                            End If
                        End If

                        If str2L.IndexOf(strfinder, 10) < 1 Then
                            blnfinished = True
                        Else
                            str1G = Microsoft.VisualBasic.Right(str1G, Len(str1G) - Len(strMarker(q)))
                            str2L = Microsoft.VisualBasic.Right(str2L, Len(str2L) - Len(strMarker(q)))
                            'tidy up strMarker by checking for any additional str1L components in it
                            If Microsoft.VisualBasic.Right(strMarker(q), n3) = str1L Then
                                strMarker(q) = Microsoft.VisualBasic.Left(strMarker(q), Len(strMarker(q)) - n3)
                            End If
                            q += 1
                        End If
                    Loop

                Catch ex As Exception
                    MsgBox(ex.Message)
                    MsgBox("XML Input file is not appropriate file type or too large for memory." & vbCrLf & vbCrLf & "Please try another input file.", MsgBoxStyle.OkOnly, "Ooops...")
                    MO_Process = False
                    Exit Function
                Finally
                    FileD.Close()
                End Try

                'we have split the file into strings:
                'str1 (everything before <query-results)
                'str1H and str2 (the opening of <query-results> up to the first record)
                'str3 (the closing of </query-results-records> and </query-results>)
                'remainderstr (everything after </query-results>)
                'strMarker(0) to strMarker(strMarkerUBound)
                '(this will be used in rationing patients between practices)

                Dim strMarkerUBound As Integer = q
                q = 0
                u = 0 'this is the counter for the number of GPs (practices) listed
                Dim blnBlockOpen As Boolean = False 'this Boolean is True while a <query-results> block is open in the output
                w = 1
                Dim blnStarted As Boolean = False 'this Boolean is True once the header for the current practice has been written
                Dim o2rec, p2rec, q2rec, r2rec, s2rec, t2rec, u2rec, v2rec, w2rec, x2rec, y2rec, z2rec, patientcount As Integer
                Dim strIn11, strIn12 As String
                o2rec = 0
                p2rec = 0
                q2rec = 0
                r2rec = 0
                s2rec = 0
                t2rec = 0
                u2rec = 0
                v2rec = 0
                w2rec = 0
                strIn11 = ""
                strIn12 = ""
                patientcount = 0

                Dim strFirst3NHSNumbers As String
                OutputFile01 = My.Computer.FileSystem.OpenTextFileWriter(Path.Combine(tbxOutputLocation.Text, strOut), False)

                OutputFile01.Write(str1)
                blnBlockOpen = False
                ' Worked split for 500 patients over 3 practices: the boundaries are 500/3 rounded
                ' = 167 and 1000/3 rounded = 333. The switch happens before the boundary patient
                ' is written, so the practices get patients 1-166, 167-332 and 333-500 (166, 166
                ' and 168).
                patientcount = CInt((Val(tbxNumberPatients.Text) / (k1 + 1)) * w)
                ' A prefix such as "1" is padded to "001", so the prefix is always exactly 3
                ' characters.
                strFirst3NHSNumbers = Strings.Right("000" & Trim$(tbxFirst3NHSNumber.Text), 3)

                For t = 3 To Val(tbxNumberPatients.Text) + 2

                    ProgressBar1.Value = t - 2 ' to give an idea of Progess

                    If t - 2 = patientcount Then
                        'this deals with cases when more than one <GPES-E-Q-QR-Message> is created (e.g. when there more GPs listed than patients to be generated.
                        '(OR when more than one query is specified in the original query specification e.g. 'get last heart rate' for each patient - 
                        '....when this happens there will be a new rid=1, 2, 3, etc. for each additional query !!!!
                        'In addition, when writing <query-results> to the output, if a change of practice occurs, then also a new occurence of a 
                        '<query-results> element is required before the next <gpes-e-q-qr-message> element (see ordering of elements in the schema .xsd file !]
                        q2rec = u
                        u = u + 1
                        w = w + 1
                        patientcount = Val(tbxNumberPatients.Text) / (k1 + 1) * w

                        ' At the last boundary u would pass the last practice, so it is held
                        ' there. Then u equals q2rec and no new block is opened.
                        If u > k1 Then u = u - 1

                        ' The log line names the practice just finished, together with the first
                        ' patient number of the next one.
                        tbxDisplayWindow.Text &= "GP " & GParray(q2rec) & " - " & "Patient " & (t - 2).ToString() & vbCrLf

                        If u <> q2rec Then
                            blnStarted = False
                        End If

                    End If

                    ' A new practice closes any open <query-results> block with str3, then writes
                    ' a fresh str1H and str2 carrying the new practice code and issue time.
                    If blnStarted = False Then

                        If blnBlockOpen = True Then
                            OutputFile01.Write(str3)
                            blnBlockOpen = False
                        End If

                        If blnBlockOpen = False Then
                            ' s2rec restarts at 3 for every block. It becomes the record's rid and
                            ' the reference suffix, and climbs by one per record.
                            s2rec = 3
                            strIn3 = "practice-id="
                            strIn11 = str2.ToLower
                            ' "practice-id=" is 12 characters, and 13 also skips the opening
                            ' quote. So o2rec is both the 0-based index of the first value
                            ' character and the count Left keeps. The new code is written back
                            ' into str2, so the next practice's search finds and replaces it.
                            o2rec = strIn11.IndexOf(strIn3, 0) + 13
                            p2rec = strIn11.IndexOf(ChrW(34), o2rec + 1)
                            str2 = Microsoft.VisualBasic.Left(str2, o2rec) & GParray(u) & Microsoft.VisualBasic.Right(str2, Len(str2) - p2rec)
                            strIn3 = "issue-date-time="
                            strIn11 = str2.ToLower
                            ' "issue-date-time=" is 16 characters plus the opening quote. Each new
                            ' block gets the current time.
                            u2rec = strIn11.IndexOf(strIn3, 0) + 17
                            v2rec = strIn11.IndexOf(ChrW(34), u2rec + 1)
                            str2 = Microsoft.VisualBasic.Left(str2, u2rec) & String.Format("{0:yyyy-MM-ddTHH:mm:ss}", DateTime.Now) & Microsoft.VisualBasic.Right(str2, Len(str2) - v2rec)
                            OutputFile01.Write(str1H)
                            OutputFile01.Write(str2)
                            blnBlockOpen = True
                            blnStarted = True
                        End If
                    End If

                    ' The separator goes before every record except the first of a block, because
                    ' str2 already ends with the whitespace before a record.
                    If s2rec > 3 Then OutputFile01.Write(str1L)

                    strIn12 = strMarker(q)

                    'next line...in strMarker(q) we change any existing "rid= content
                    strIn3 = "rid="
                    strIn11 = strIn12.ToLower
                    ' "rid=" is 4 characters plus the quote. Only the first "rid=" in the record
                    ' is changed.
                    r2rec = strIn11.IndexOf(strIn3, 0) + 5 'Pick up first letter following "rid="
                    u2rec = strIn11.IndexOf(ChrW(34), r2rec + 1) 'Pick up final letter and " before ">"
                    strIn12 = Microsoft.VisualBasic.Left(strIn12, r2rec) & Microsoft.VisualBasic.Trim$(s2rec.ToString()) & Microsoft.VisualBasic.Right(strIn12, Len(strIn12) - u2rec)

                    ' next section will deal with the NHS number replacement...
                    strIn11 = strIn12.ToLower


                    If pubstrXMLtype = "PL" Then
                        strIn3 = "nhs-number="
                        t2rec = strIn11.IndexOf(strIn3, 0) + 12
                        u2rec = strIn11.IndexOf(ChrW(34), t2rec + 1)
                        ' The result is always 10 digits: the 3-digit prefix plus the last 7
                        ' digits of the zero-padded patient number. For example, prefix 567 and
                        ' patient 42 give 5670000042. The 9,999,999 patient limit keeps the
                        ' patient part within 7 digits.
                        strIn12 = Microsoft.VisualBasic.Left(strIn12, t2rec) & Microsoft.VisualBasic.Right(strFirst3NHSNumbers & Microsoft.VisualBasic.Right("0000000000" & Trim$((t - 2).ToString()), 7), 10) & Microsoft.VisualBasic.Right(strIn12, Len(strIn12) - u2rec)
                    Else
                        strIn3 = "patienttable.nhs-number"
                        t2rec = strIn11.IndexOf(strIn3, 0)
                        ' The element name is found first. The next ">" ends its start tag, and
                        ' the value runs up to the next "<".
                        t2rec = strIn11.IndexOf(">", t2rec) + 1
                        u2rec = strIn11.IndexOf("<", t2rec + 1)
                        strIn12 = Microsoft.VisualBasic.Left(strIn12, t2rec) & Microsoft.VisualBasic.Right(strFirst3NHSNumbers & Microsoft.VisualBasic.Right("0000000000" & Trim$((t - 2).ToString()), 7), 10) & Microsoft.VisualBasic.Right(strIn12, Len(strIn12) - u2rec)
                    End If


                    'next lines will deal with the practice number....
                    strIn11 = strIn12.ToLower
                    If pubstrXMLtype = "PL" Then
                        strIn3 = "practice="
                        ' "practice=" is 9 characters plus the opening quote.
                        w2rec = strIn11.IndexOf(strIn3, 0) + 10
                        x2rec = strIn11.IndexOf(ChrW(34), w2rec + 1)
                        strIn12 = Microsoft.VisualBasic.Left(strIn12, w2rec) & GParray(u) & Microsoft.VisualBasic.Right(strIn12, Len(strIn12) - x2rec)
                    Else
                        strIn3 = "patienttable.practice"
                        w2rec = strIn11.IndexOf(strIn3, 0)
                        w2rec = strIn11.IndexOf(">", w2rec) + 1
                        x2rec = strIn11.IndexOf("<", w2rec + 1)
                        strIn12 = Microsoft.VisualBasic.Left(strIn12, w2rec) & GParray(u) & Microsoft.VisualBasic.Right(strIn12, Len(strIn12) - x2rec)
                    End If

                    'if output file type is Patient-Level then...in the record replace the "reference=' on each row with the existing reference & "-" & the record counter
                    strIn11 = strIn12.ToLower
                    If pubstrXMLtype = "PL" Then
                        strIn3 = "reference="
                        y2rec = strIn11.IndexOf(strIn3, 0) + 11
                        z2rec = strIn11.IndexOf(ChrW(34), y2rec + 1)
                        ' The new reference is the old value, "-" and s2rec, cut to its last 10
                        ' characters. For example, "REF123" with s2rec 12 gives "REF123-12";
                        ' longer results lose characters from the left.
                        strIn12 = Microsoft.VisualBasic.Left(strIn12, y2rec) & Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Mid(strIn12, y2rec + 1, z2rec - y2rec) & "-" & Microsoft.VisualBasic.Trim$(s2rec.ToString()), 10) & Microsoft.VisualBasic.Right(strIn12, Len(strIn12) - z2rec)
                    Else
                        'this is the "Freeform" version
                        strIn3 = "patienttable.reference"
                        y2rec = strIn11.IndexOf(strIn3, 0)
                        y2rec = strIn11.IndexOf(">", y2rec) + 1
                        z2rec = strIn11.IndexOf("<", y2rec + 1)
                        strIn12 = Microsoft.VisualBasic.Left(strIn12, y2rec) & Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Mid(strIn12, y2rec + 1, z2rec - y2rec) & "-" & Microsoft.VisualBasic.Trim$(s2rec.ToString()), 10) & Microsoft.VisualBasic.Right(strIn12, Len(strIn12) - z2rec)
                    End If

                    OutputFile01.Write(strIn12)

                    q += 1
                    s2rec += 1
                    ' q cycles from 0 to strMarkerUBound, so sample records are repeated in
                    ' their original order.
                    If q > strMarkerUBound Then q = 0
                    ' DoEvents lets a Stop click set cancelclick while this loop runs on the UI
                    ' thread.
                    System.Windows.Forms.Application.DoEvents()

                    If cancelclick Then
                        Dim response As MsgBoxResult = MsgBox("Continue processing?", MsgBoxStyle.YesNo, "Stop button clicked...")

                        If response = MsgBoxResult.Yes Then
                            'nothing
                        Else
                            ' Moving t to the end lets the loop run out, so the closing sections
                            ' and remainderstr are still written and the file is closed.
                            t = Val(tbxNumberPatients.Text) + 2
                        End If

                        cancelclick = False
                        btnStop.Text = "Stop"

                    End If
                Next t

                ' The last practice's block is still open here and must be closed before the
                ' trailing text.
                If blnBlockOpen = True Then
                    OutputFile01.Write(str3)
                    blnBlockOpen = False
                End If
                OutputFile01.Write(remainderstr)
                OutputFile01.Close()

                MO_Process = True

            Catch ex As Exception
                If OutputFile01 IsNot Nothing Then OutputFile01.Close()
                tbxDisplayWindow.Text &= "Critical Fault: [" & ex.Message & "]" & vbCrLf
                tbxDisplayWindow.Text &= "----- Processing Stopped ----- This fault must be addressed before continuing" & vbCrLf
                MO_Process = False
            End Try
        Else
            MsgBox("Couldn't find the XML Input file." & vbCrLf & vbCrLf & "Please check and try again.", MsgBoxStyle.OkOnly, "Ooops...")
            MO_Process = False
            Exit Function
        End If

    End Function


    Public Function GetServerDateTime() As Date
        Dim strAppDateTime As Date = Date.MinValue
        Dim objWebClient = New System.Net.WebClient

        'create string of date and time
        Dim strDateTime As String = String.Format("{0:yyyy-MM-dd}", DateTime.Now)

        With objWebClient
            .Headers("User-Agent") = "Mozilla/4.0"
        End With

        'get data form url
        Try
            ' The local date parsed first is replaced by the server's reply when the download
            ' succeeds.
            strAppDateTime = CDate(strDateTime)

            strDateTime = (objWebClient.DownloadString("http://www.vendor.example/code/check_date.php"))

            strAppDateTime = CDate(strDateTime)

        Catch ex As Exception
            ' Any failure, such as no network or an unreadable reply, returns Date.MaxValue. That
            ' is later than any expiry, so the caller closes the application.
            strAppDateTime = Date.MaxValue
        End Try
        Return strAppDateTime


    End Function


    ''' <summary>
    ''' Shared by schema reading and document validation. Both severities go to the log and
    ''' processing continues.
    ''' </summary>
    Private Sub ValidationEventHandler(ByVal sender As Object, ByVal e As System.Xml.Schema.ValidationEventArgs)
        'This deals with Warnings and Errors when checking the Schema Validation and the Input file to Schema
        Select Case e.Severity
            Case XmlSeverityType.Error
                tbxDisplayWindow.Text &= "ERROR: " & e.Message & vbCrLf
            Case XmlSeverityType.Warning
                tbxDisplayWindow.Text &= "Warning: " & e.Message & vbCrLf
        End Select
    End Sub

    Private Sub cbxValidateTheSchema_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxValidateTheSchema.CheckedChanged
        'use this subroutine to deal with Checkboxes and Radio button changes
        MO_SetCheckBoxes()
    End Sub

    Private Sub cbxValidateInputFileToSchema_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxValidateInputFileToSchema.CheckedChanged
        'use this subroutine to deal with Checkboxes and Radio button changes
        MO_SetCheckBoxes()
    End Sub

    Private Sub cbxRunProjector_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxRunProjector.CheckedChanged
        'use this subroutine to deal with Checkboxes and Radio button changes
        MO_SetCheckBoxes()
    End Sub

    Private Sub MO_SetCheckBoxes()
    End Sub


    Private Function MO_ValidateTheSchema() As Boolean
        MO_ValidateTheSchema = False

        If cbxValidateTheSchema.Checked = False Then
            Exit Function
        End If

        If My.Computer.FileSystem.FileExists(tbxSchemaFile.Text) = False Then
            MsgBox("Couldn't find the XSD Schema file." & vbCrLf & vbCrLf & "Please check and try again.", MsgBoxStyle.OkOnly, "Ooops...")
        Else
            tbxDisplayWindow.Text &= "Validating Schema file [" & tbxSchemaFile.Text & "]" & vbCrLf
            Try
                ' start looking for includes etc.

                Dim schemaImportsL As Integer = 0
                Dim schemaImports(99) As String
                Dim s As String
                Dim sL As String

                Dim fileInput As System.IO.StreamReader = New System.IO.StreamReader(tbxSchemaFile.Text)

                Try
                    'read in the preamble
                    '(this code reads in the "include" files (preferably BEFORE the first  <...> element, 
                    '(and writes them into schemaimports). Locations are wrapped in quotes.
                    Do While fileInput.Peek >= 0
                        s = fileInput.ReadLine()
                        sL = s.ToLower

                        If sL.IndexOf("xs:import") > 0 Or sL.IndexOf("xs:include") > 0 Or sL.IndexOf("xs:redefine") > 0 Then
                            schemaImports(schemaImportsL) = s
                            schemaImportsL = schemaImportsL + 1

                        End If

                    Loop

                    fileInput.Close()

                Catch ex As Exception

                End Try

                Dim schemaLocations(999) As String
                Dim schemaLocationsL As Integer = 0

                If schemaImportsL > 0 Then
                    For k As Integer = 0 To schemaImportsL - 1
                        Dim s1 As String = schemaImports(k)
                        Dim s1L As String = s1.ToLower
                        Dim schemalocationstart As Integer = 0
                        Dim schemalocationend As Integer = 0
                        Dim filestart As Integer = 0
                        'this needs to be repeated as I might want to check for "xs:import","includes", "redefine" etc. in sL
                        Do While s1L.IndexOf("schemalocation=", filestart) > 0 Or filestart > Len(s1L)
                            ' "schemalocation=" is 15 characters, so IndexOf + 16 is the first
                            ' value character (0-based) and + 17 is the same character 1-based for
                            ' Mid. Example: with the match at 0-based 12 and the closing quote at
                            ' 33, Mid(s1, 29, 5) returns the 5-character location without quotes.
                            schemalocationstart = s1L.IndexOf("schemalocation=", filestart) + 17
                            schemalocationend = s1L.IndexOf(ChrW(34), schemalocationstart)
                            If schemalocationstart > 0 Then
                                ' AND we have found the first location...

                                schemaLocations(schemaLocationsL) = Mid(s1, schemalocationstart, schemalocationend - schemalocationstart + 1)

                                schemaLocationsL += 1

                            End If
                            filestart += schemalocationstart
                        Loop
                    Next

                End If


                'next part deals with actual schema vaidation
                Using readerSchema As New XmlTextReader(tbxSchemaFile.Text)
                    ' With no resolver, external resources referenced by the file are not fetched
                    ' while reading.
                    readerSchema.XmlResolver = Nothing
                    XmlSchema.Read(readerSchema, New System.Xml.Schema.ValidationEventHandler(AddressOf ValidationEventHandler))

                    readerSchema.WhitespaceHandling = System.Xml.WhitespaceHandling.None
                    readerSchema.Read()

                    While readerSchema.EOF = False
                        readerSchema.Read()
                    End While
                End Using
                'end of next part

                'next part runs through all include files and checks that they can be found

                Dim strIncludeFile As String = ""
                Dim schemaReader As New XmlTextReader(tbxSchemaFile.Text)
                schemaReader.XmlResolver = Nothing
                Dim parsedSchema As XmlSchema = XmlSchema.Read(schemaReader, New System.Xml.Schema.ValidationEventHandler(AddressOf ValidationEventHandler))
                schemaReader.Close()

                tbxDisplayWindow.Text &= vbTab & "Schema TargetNamespace = [" & parsedSchema.TargetNamespace & "]" & vbCrLf
                tbxDisplayWindow.Text &= vbTab & "Schema Source URI      = [" & Path.GetFileName(parsedSchema.SourceUri) & "]" & vbCrLf
                tbxDisplayWindow.Text &= vbTab & vbTab & "No. of included files = [" & parsedSchema.Includes.Count.ToString & "]" & vbCrLf

                ' Includes holds include, import and redefine entries alike. A count that differs
                ' from the text scan is only reported.
                If parsedSchema.Includes.Count <> schemaLocationsL Then
                    tbxDisplayWindow.Text &= vbTab & vbTab & "*** Double-check no. of include, import and redefine files as text-based check suggests there are [" & schemaLocationsL.ToString & "]" & vbCrLf
                End If

                If parsedSchema.Includes.Count > 0 Then
                    For n As Integer = 0 To parsedSchema.Includes.Count - 1

                        ' The nth parsed entry is paired with the nth location from the text scan,
                        ' which assumes both list them in the same order.
                        If n < schemaLocationsL Then
                            strIncludeFile = schemaLocations(n)

                            'for the purpose of checking file paths for files in directories, etc. I have to tidy up strIncludeFile:
                            'i.e. I need to remove the "./" from the start

                            If Strings.Left(strIncludeFile, 2) = "./" Then
                                strIncludeFile = Microsoft.VisualBasic.Right(strIncludeFile, Microsoft.VisualBasic.Len(strIncludeFile) - 2)
                            End If

                            If Strings.Left(strIncludeFile, 1) = "/" Then
                                strIncludeFile = Microsoft.VisualBasic.Right(strIncludeFile, Microsoft.VisualBasic.Len(strIncludeFile) - 1)
                            End If

                            If My.Computer.FileSystem.FileExists(Path.Combine(Path.GetDirectoryName(tbxSchemaFile.Text), strIncludeFile)) = True Then
                                tbxDisplayWindow.Text &= vbTab & vbTab & "Included file (" & (n + 1).ToString() & ") = " & schemaLocations(n) & " - Found OK *** Please verify independently ***" & vbCrLf
                            Else
                                tbxDisplayWindow.Text &= vbTab & vbTab & "*** Unable to find Included file (" & (n + 1).ToString() & ") = " & schemaLocations(n) & " - Please double-check" & vbCrLf
                            End If
                        End If

                    Next

                End If

                'end of next part
            Catch ex As Exception
                tbxDisplayWindow.Text &= "Critical Fault: [" & ex.Message & "]" & vbCrLf
                tbxDisplayWindow.Text &= "----- Processing Stopped ----- This fault must be addressed before continuing" & vbCrLf
            End Try

            MO_ValidateTheSchema = True
        End If

    End Function

    Private Function MO_ValidateSchema() As Boolean
        MO_ValidateSchema = False

        If cbxValidateInputFileToSchema.Checked = False Then
            Exit Function
        End If

        If My.Computer.FileSystem.FileExists(tbxInputFile.Text) = False Then
            MsgBox("Couldn't find the XML Input file." & vbCrLf & vbCrLf & "Please check and try again.", MsgBoxStyle.OkOnly, "Ooops...")
        Else
            tbxDisplayWindow.Text &= "Validating file [" & tbxInputFile.Text & "} to schema [" & tbxSchemaFile.Text & "]" & vbCrLf

            Try

                'This code checks and validates the GPES_E_Q_QR file
                'it should be reasonably independent of tbxOutputFileType.SelectedText (i.e. patient-level or Freeform File)

                'validate file vs. schema first
                '(this is based on "Create" from MSDN example at http://msdn.microsoft.com/en-us/library/ms256177.aspx)

                'create new schema object.
                'NOTE A SCHEMA SETTING only knows about other documents if the XSI tags are used...

                Dim eventReader As New XmlTextReader(tbxSchemaFile.Text)
                eventReader.XmlResolver = Nothing
                'read the validation settings from the schema file
                Dim eventSchema As XmlSchema = XmlSchema.Read(eventReader, New System.Xml.Schema.ValidationEventHandler(AddressOf ValidationEventHandler))
                eventReader.Close()

                Dim setting As XmlReaderSettings = New XmlReaderSettings()

                'set the namespace to be the one specified in the file
                'and load it from its full location, so that it and its includes are found in any folder.
                setting.Schemas.Add(eventSchema.TargetNamespace, eventSchema.SourceUri)

                'set the validation setting to be just schema
                setting.ValidationType = ValidationType.Schema

                'create a handle to process events
                AddHandler setting.ValidationEventHandler, AddressOf ValidationEventHandler

                'create the validating reader to process all validation events
                Using inputReader As XmlReader = XmlTextReader.Create(tbxInputFile.Text, setting)

                    'simulate processing the document
                    inputReader.MoveToContent()
                    ' Validation happens as the reader advances, so the whole document must be read.
                    While inputReader.Read
                    End While
                End Using


                MO_ValidateSchema = True
            Catch ex As Exception
                tbxDisplayWindow.Text &= "Critical Fault: [" & ex.Message & "]" & vbCrLf
                tbxDisplayWindow.Text &= "----- Processing Stopped ----- This fault must be addressed before continuing" & vbCrLf
                MO_ValidateSchema = False
            End Try
        End If

    End Function

    Private Sub tbxDisplayWindow_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxDisplayWindow.TextChanged
        ' Keeps the newest log line in view after every append.
        tbxDisplayWindow.SelectionStart = tbxDisplayWindow.Text.Length
        tbxDisplayWindow.ScrollToCaret()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'this is just a timer event to do a screen refresh 
        Me.Refresh()

    End Sub

    Private Sub tbxNumberPatients_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxNumberPatients.TextChanged
        Dim strError As String = tbxNumberPatients.Text 'keeps an existing value if Try fails below)
        Try
            strError = Val(tbxNumberPatients.Text).ToString()

        Catch ex As Exception
            tbxNumberPatients.Text = "500"
        End Try

    End Sub

    Private Sub tbxNumberPatients_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tbxNumberPatients.Validating
        'no need to check for "Val(tbxnumbertocreate" as the Change event forces this value to be numeric...
        If Val(tbxNumberPatients.Text) < 1 Or Val(tbxNumberPatients.Text) > 9999999 Then
            e.Cancel = True
            tbxNumberPatients.Select(0, tbxNumberPatients.Text.Length)
            ErrorProvider1.SetError(tbxNumberPatients, "Please enter a number between 1 and 9,999,999")
        End If

    End Sub

    Private Sub tbxNumberPatients_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxNumberPatients.Validated
        ErrorProvider1.SetError(tbxNumberPatients, "")

    End Sub


    Private Sub tbxFirst3NHSNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxFirst3NHSNumber.TextChanged
        Dim strError As String = tbxFirst3NHSNumber.Text 'keeps an existing value if Try fails below)
        Try
            strError = Val(tbxFirst3NHSNumber.Text).ToString()

        Catch ex As Exception
            tbxFirst3NHSNumber.Text = "567"
        End Try
    End Sub

    Private Sub tbxFirst3NHSNumber_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tbxFirst3NHSNumber.Validating
        'no need to check for "Val(tbxnumbertocreate" as the Change event forces this value to be numeric...
        If Val(tbxFirst3NHSNumber.Text) < 1 Or Val(tbxFirst3NHSNumber.Text) > 999 Then
            e.Cancel = True
            tbxFirst3NHSNumber.Select(0, tbxFirst3NHSNumber.Text.Length)
            ErrorProvider1.SetError(tbxFirst3NHSNumber, "Please enter a number between 001 & 999 (Note: 1 is Ok as it will be padded to 001")
        End If
    End Sub

    Private Sub tbxFirst3NHSNumber_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxFirst3NHSNumber.Validated
        ErrorProvider1.SetError(tbxFirst3NHSNumber, "")
    End Sub

End Class
