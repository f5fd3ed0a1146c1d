Imports System.IO
Imports System.Runtime.Serialization.Formatters.Soap
Imports MetaStockFL

Partial Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim F As New FolderBrowserDialog
        Dim MSec As New MetaStockSecurity
        Dim fs As Stream
        ' Stays empty when no securities are found, so the text box is then cleared.
        Dim ds As String = ""
        Dim ab As New SoapFormatter
        ' If the dialog is cancelled, the settings file is left as it was.
        If F.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Return
        End If
        ' Open the file
        fs = File.Open("c:\MSCfg.xml", FileMode.Create)
        ' Add a path to search for Metastock data
        MSec.AddPath(F.SelectedPath)
        ' Serilize the MetaStockSecurity, this saves the path in xml to file
        ab.Serialize(fs, MSec)
        ' Close the FileStream
        fs.Close()
        ' Read the MetaStock data into MSArray
        ' from the stored or added Paths
        MSec.ReadData()

        Dim TData As String
        Dim Tdata2 As String

        Dim MS As MetaStockFLData
        ' MSFLData holds both the Information ( MSFLInfo ) and the
        ' Data ( Arrayist )
        ' Loop through collection of MSFLData
        For Each MS In MSec.MSArray
            ' Use the MSFLInfo to get at the header

            TData = String.Format("Name [{0}] Symbol [{1}] Bengin Date[{2}] End Data[{3}]", MS.Info.Name, MS.Info.Symbol, MS.Info.FirstDate.ToShortDateString, MS.Info.LastDate.ToShortDateString)
            ds = ds & TData & vbCrLf

            ' Now go down the Stockdata collection that holds the Stack data
            For Each St As StockData In MS.Data
                Tdata2 = String.Format("  {0} {1}", St.ReferenceData.ToShortDateString, St.Close)
                ' Carriage return plus line feed is used because a multiline TextBox needs that
                ' pair to start a new line.
                ds = ds & Tdata2 & vbCrLf

            Next

        Next

        txtData.Text = ds

    End Sub


    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
