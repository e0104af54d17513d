Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Windows.Forms
Imports Xunit

' Form1's jobs, clicked on a shown form with the spooler and ADODB stand-ins in place. The tests
' share one class, so they run in turn: they share the spooler's state and testdb.mdb.
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly spool As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly printer As String = Path.Combine(spool, "T90")
    Private ReadOnly form As Form1

    Public Sub New()
        Directory.CreateDirectory(printer)
        Environment.SetEnvironmentVariable("SPOOL_DIR", spool)
        form = New Form1()
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.btnClose.PerformClick()
        form.Dispose()
        Directory.Delete(spool, True)
    End Sub

    <Fact>
    Public Sub PrintBillSendsTheWholeReceiptAsOneJob()
        form.btnOpen.PerformClick()
        form.btnPrint.PerformClick()

        ' Latin-1 maps each byte to one character, so the job's raw bytes can be compared as text.
        Dim job As String = Encoding.GetEncoding(28591).GetString(File.ReadAllBytes(Directory.GetFiles(printer).Single()))
        Assert.StartsWith(New String(ControlChars.NullChar, 5) & ChrW(27) & "!xSAMPLE STORE" & vbCrLf, job)
        Assert.Contains(vbCrLf & "   Invoice             1001" & vbCrLf, job)
        Assert.Contains(vbCrLf & "   Rice 5kg" & vbCrLf & "           12.50      0.50      12.00  " & vbCrLf, job)
        Assert.Contains(vbCrLf & "   Cooking Oil" & vbCrLf & "           1,234.50   34.50     1,200.00" & vbCrLf, job)
        ' The GB2312 bytes of the Chinese part of the third row's name.
        Assert.Contains(vbCrLf & "   " & ChrW(&HC2) & ChrW(&HCC) & ChrW(&HB2) & ChrW(&HE8) & " Green Tea" & vbCrLf &
                        "           3.00       0.00      3.00   " & vbCrLf, job)
        Assert.EndsWith(vbCrLf & "  The Sample Store Management" & vbCrLf & ChrW(29) & "VB" & ChrW(0) & ChrW(0), job)
    End Sub

    <Fact>
    Public Sub OpenPrinterPassesTheDefaultsInTheSpoolersLayout()
        ' The spooler reads a data type pointer, a DEVMODE pointer and then a 32-bit access mask.
        Assert.Equal(2 * IntPtr.Size, Marshal.OffsetOf(GetType(PRINTER_DEFAULTS), "DesiredAccess").ToInt32())
        Assert.Equal(3 * IntPtr.Size, Marshal.SizeOf(GetType(PRINTER_DEFAULTS)))
    End Sub

    <Fact>
    Public Sub ClosePrinterBringsTheButtonsBack()
        form.btnOpen.PerformClick()
        Assert.False(form.btnOpen.Enabled)
        Assert.True(form.btnPrint.Enabled And form.btnClose.Enabled)

        form.btnClose.PerformClick()

        Assert.True(form.btnOpen.Enabled)
        Assert.False(form.btnPrint.Enabled Or form.btnClose.Enabled)
        form.btnOpen.PerformClick()
        Assert.False(form.btnOpen.Enabled)
    End Sub

    <Fact>
    Public Sub PrintBillWithoutTheDatabaseFailsAndPrintsNothing()
        Dim database As String = Path.Combine(Application.StartupPath, "testdb.mdb")
        Dim away As String = Path.Combine(spool, "testdb.mdb")
        File.Move(database, away)
        Try
            form.btnOpen.PerformClick()
            Assert.Throws(Of FileNotFoundException)(Sub() form.btnPrint.PerformClick())
        Finally
            File.Move(away, database)
        End Try
        Assert.Empty(Directory.GetFiles(printer))
    End Sub
End Class
