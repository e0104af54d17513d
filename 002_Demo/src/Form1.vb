' A Windows form that prints a sample shop receipt as raw bytes on a printer opened by name.
' btnOpen_Click opens the printer and stores its handle in hPrinter. btnPrint_Click reads the rows
' of an Access table through ADODB and builds one long string of text and escape sequences.
' WriteData then sends that string as a single print job. btnClose_Click releases the handle, and
' the Open, Print and Close buttons are enabled or disabled to enforce the order open, then print,
' then close.
Imports System.Windows.Forms
Imports System
Imports System.Text

Imports ADODB

Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Zero means no printer is open. btnOpen_Click opens one only while this is zero,
    ''' btnClose_Click resets it to zero, and WriteData sends nothing while it is zero.
    ''' </summary>
    Private hPrinter As Integer = 0
    ' This function is used print a string.It does not add page-breaks.
    Public Sub WriteData(ByVal strData As String)

        ' With no open printer the string is silently discarded; no message is shown.
        If (hPrinter <> 0) Then
            Dim MyDoc As DOC_INFO_1
            Dim hr As Integer
            Dim myByte() As Byte 'Declare your Byte Array
            Dim Written As Long
            Dim success As Boolean

            ' Only the job name is given; the output file and datatype are passed as null strings.
            MyDoc.pDocName = "PrinterControl"
            MyDoc.pOutputFile = vbNullString
            MyDoc.pDatatype = vbNullString

            'Start a print Job  
            hr = StartDocPrinter(hPrinter, 1, MyDoc)
            ' A zero result means StartDocPrinter failed. The job is ended and the printer closed
            ' as Close Printer does, which releases the handle and sets the buttons.
            If hr = 0 Then
                MessageBox.Show("StartDocPrinter")
                success = EndDocPrinter(hPrinter)
                ' Calling the Close handler directly reuses its cleanup, so the handle is reset
                ' and only Open stays enabled.
                btnClose_Click(btnClose, EventArgs.Empty)
            Else
                ' GB2312 encodes characters below 128 as the same single bytes, so the control
                ' characters reach the printer unchanged.
                myByte = System.Text.Encoding.GetEncoding("GB2312").GetBytes(strData)
                ' The whole byte array goes out in one call. Only the returned flag is checked;
                ' the count in Written is not compared with the length.
                success = WritePrinter(hPrinter, myByte, myByte.Length, Written)
                If (Not success) Then
                    MessageBox.Show("WritePrinter error")
                End If
                'end a print job.
                success = EndDocPrinter(hPrinter)
            End If
        End If

    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        Dim pd As Module1.PRINTER_DEFAULTS
        Dim prn_name As String
        Dim success As Boolean
        ' The printer name is fixed, so a printer with this exact name must exist.
        prn_name = "T90"
        If (hPrinter = 0) Then
            pd.DesiredAccess = PRINTER_ALL_ACCESS
            pd.pDevMode = Nothing
            pd.pDatatype = vbNullString

            'Open the Printer
            success = OpenPrinter(prn_name, hPrinter, pd)

            ' On failure hPrinter stays unusable and the buttons return to the state where only
            ' Open works.
            If (Not success) Then
                btnOpen.Enabled = True
                btnPrint.Enabled = False
                btnClose.Enabled = False
                MessageBox.Show("OpenPrinter error!")

                Exit Sub
            Else
                btnOpen.Enabled = False
                btnPrint.Enabled = True
                btnClose.Enabled = True
            End If
        End If
        ' Print is enabled both after a fresh open and when a printer was already open.
        btnPrint.Enabled = True


    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' A new connection and recordset are made on each click and closed after the receipt is
        ' sent.
        Dim db_con As New Connection, db_rec As New Recordset
        Dim success As Boolean = False
        Dim str As String
        Dim user As String = "ADMIN"

        ' The Jet database file must sit in the application's startup folder.
        db_con.Open("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                    "Data Source=" + Application.StartupPath + "\testdb.mdb")
        db_rec.Open("SELECT * FROM testdb", db_con)

        Dim PrintStr As String
        PrintStr = (vbNullChar) & (vbNullChar) & (vbNullChar) & (vbNullChar) & (vbNullChar)
        ' Each ESC ! pair is followed by one value byte. Styled text is closed by the same pair
        ' with a null byte, so the lines after it are not affected.
        PrintStr = PrintStr & (ChrW(27)) & (ChrW(33)) & (ChrW(120)) & "SAMPLE STORE" & vbNewLine
        PrintStr = PrintStr & (ChrW(27)) & (ChrW(33)) & (vbNullChar) & "   12 Sample Road,between First" & vbNewLine
        PrintStr = PrintStr & "   and Second Avenues," & vbNewLine
        PrintStr = PrintStr & "   Sampletown 0000" & vbNewLine
        PrintStr = PrintStr & "   Tel:(+00)00 555 0100" & vbNewLine
        PrintStr = PrintStr & "   Fax:(+00)00 555 0101" & vbNewLine
        PrintStr = PrintStr & "   Cell:(+00)00 555 0102" & vbNewLine
        PrintStr = PrintStr & "   Cell:(+00)00 555 0103" & vbNewLine & vbNewLine
        PrintStr = PrintStr & (ChrW(27)) & (ChrW(33)) & (ChrW(8)) & "   Cashier" & (ChrW(27)) & (ChrW(33)) & (vbNullChar) & "           " & user & vbNewLine & vbNewLine
        ' The invoice number comes from the first record, read before the loop moves on. With an
        ' empty table, reading a field at EOF raises an ADO error.
        PrintStr = PrintStr & "   Invoice             " & db_rec.Fields("Invoice_id").Value & vbNewLine
        PrintStr = PrintStr & (ChrW(27)) & (ChrW(33)) & (ChrW(8)) & "   Bill    Price      Disc      Total" & (ChrW(27)) & (ChrW(33)) & (vbNullChar) & vbNewLine
        PrintStr = PrintStr & "--------------------------------------" & vbNewLine
        Dim str1 As String
        ' success is never set inside the loop, so every record is printed until EOF.
        Do While Not db_rec.EOF And Not success
            str1 = Space(3) & db_rec.Fields("Bill_Name").Value & vbNewLine
            PrintStr = PrintStr & str1
            str = Space(40)
            ' Columns are found by inserting into a 40-space line, so each inserted amount pushes
            ' later text right. For example, "1,234.50" at index 11 fills columns 11 to 18, and
            ' the discount then starts at 22. A long amount can run into the next one.
            str = str.Insert(11, Format(db_rec.Fields("Price").Value, "##,##0.00"))
            str = str.Insert(22, Format(db_rec.Fields("Discount").Value, "##,##0.00"))
            str = str.Insert(32, Format(db_rec.Fields("Total").Value, "##,##0.00"))
            ' Keeps 39 characters, which drops the padding pushed out by the three inserts, or more
            ' where a long total reaches past them, so that no digit is dropped.
            str = Mid(str, 1, Math.Max(39, Len(RTrim(str))))
            PrintStr = PrintStr & str & vbNewLine

            db_rec.MoveNext()
        Loop

        str = Space(40)
        ' The label and its two 3-character escape pairs come before the spaces, so index 25 is
        ' the 19th visible column. For example, "Net" gives 6+3=9 leading characters and 16 spaces
        ' before the amount.
        str1 = (ChrW(27)) & (ChrW(33)) & (ChrW(8)) & "Net" & (ChrW(27)) & (ChrW(33)) & (vbNullChar) & str
        ' These summary amounts are literal values, not sums of the records.
        str1 = str1.Insert(25, Format(10, "##,##0.00"))
        ' Mid keeps 39 characters, including the 6 control characters, so about 33 visible columns
        ' remain.
        PrintStr = PrintStr & vbNewLine & vbNewLine + Mid(str1, 1, 39) & vbNewLine

        str = Space(40)
        str1 = (ChrW(27)) & (ChrW(33)) & (ChrW(8)) & "Vat" & (ChrW(27)) & (ChrW(33)) & (vbNullChar) & str
        ' The same offset of 25 lines up every amount at visible column 19, whatever the label
        ' length, as long as the label is under 20 characters.
        str1 = str1.Insert(25, Format(0.0, "##,##0.00"))
        PrintStr = PrintStr & Mid(str1, 1, 39) & vbNewLine

        str = Space(40)
        str1 = (ChrW(27)) & (ChrW(33)) & (ChrW(8)) & "Total" & (ChrW(27)) & (ChrW(33)) & (vbNullChar) & str
        str1 = str1.Insert(25, Format(26.0, "##,##0.00"))
        PrintStr = PrintStr & Mid(str1, 1, 39) & vbNewLine

        str = Space(40)
        str1 = (ChrW(27)) & (ChrW(33)) & (ChrW(8)) & "Tenscred" & (ChrW(27)) & (ChrW(33)) & (vbNullChar) & str
        str1 = str1.Insert(25, Format(100.0, "##,##0.00"))
        PrintStr = PrintStr & Mid(str1, 1, 39) & vbNewLine

        str = Space(40)
        str1 = (ChrW(27)) & (ChrW(33)) & (ChrW(8)) & "Change" & (ChrW(27)) & (ChrW(33)) & (vbNullChar) & str
        str1 = str1.Insert(25, Format(74.0, "##,##0.00"))
        PrintStr = PrintStr & Mid(str1, 1, 39) & vbNewLine

        str = Space(40)
        str1 = (ChrW(27)) & (ChrW(33)) & (ChrW(8)) & "CreditCard" & (ChrW(27)) & (ChrW(33)) & (vbNullChar) & str
        str1 = str1.Insert(25, Format(0.0, "##,##0.00"))
        PrintStr = PrintStr & Mid(str1, 1, 39) & vbNewLine & vbNewLine & vbNewLine

        PrintStr = PrintStr & "--------------------------------------" & vbNewLine
        PrintStr = PrintStr & "SAMPLE STORE TERMS AND CONDITIONS" & vbNewLine
        PrintStr = PrintStr & "--------------------------------------" & vbNewLine
        PrintStr = PrintStr & "1)All items must retain the proof" & vbNewLine
        PrintStr = PrintStr & "of payment when exchanging" & vbNewLine
        PrintStr = PrintStr & "2)No exchange is accepted after" & vbNewLine
        PrintStr = PrintStr & "7 days o an item purchase" & vbNewLine
        PrintStr = PrintStr & "3)Item must be in good condition" & vbNewLine
        PrintStr = PrintStr & "when exchanging." & vbNewLine
        PrintStr = PrintStr & "4)No guranty on any item" & vbNewLine
        PrintStr = PrintStr & "ourchased at the store." & vbNewLine & vbNewLine
        PrintStr = PrintStr & "  The Sample Store Management" & vbNewLine
        PrintStr = PrintStr & (ChrW(29)) & (ChrW(86)) & (ChrW(66)) & (vbNullChar) & (vbNullChar)
        ' The full receipt, ending with a GS sequence and nulls, goes out as one job.
        WriteData(PrintStr)

        db_rec.Close()
        db_con.Close()

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        ClosePrinter(hPrinter)
        ' Resetting the handle lets btnOpen_Click open the printer again and makes WriteData skip
        ' sending.
        hPrinter = 0

        btnPrint.Enabled = False
        btnClose.Enabled = False
        btnOpen.Enabled = True

    End Sub

    ''' <summary>
    ''' End stops the process at once, without running form closing events.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        End

    End Sub

End Class
