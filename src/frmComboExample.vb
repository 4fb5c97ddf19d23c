Imports System.Data.SqlClient

Partial Public Class frmComboExample

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ' cnNWind holds the connection to the database.
    Dim cnNWind As New SqlConnection("packet size=4096;integrated " & _
                    "security=SSPI;data source=(local);persist security info=False;initial " & _
                    "catalog=Northwind")
    ' cmdSelect holds the SQL command that selects customer information.
    Dim cmdSelect As New SqlCommand("SELECT CompanyName FROM Customers " & _
                    "ORDER BY CompanyName", cnNWind)
    ' drCustomers holds the DataReader.
    Dim drCustomers As SqlDataReader

    ''' <summary>
    ''' Opened first while loading, so an unreachable server raises the error then.
    ''' </summary>
    Private Sub frmComboExample_Load(ByVal sender As System.Object, ByVal _
        e As System.EventArgs) Handles MyBase.Load
        ' Open the initial connection when loading the form.
        cnNWind.Open()
    End Sub

    ''' <summary>
    ''' Uses the connection opened in Load, or reopens it once an earlier click's reader has closed it.
    ''' Names are added after any already in the list, in the query's alphabetical order.
    ''' </summary>
    Private Sub btnGetCustInfo_Click(ByVal sender As System.Object, ByVal _
        e As System.EventArgs) Handles btnGetCustInfo.Click
        ' Execute the DataReader, with a CloseConnection argument so that 
        ' the DataReader closes the connection when it closes.
        If cnNWind.State = ConnectionState.Closed Then cnNWind.Open()
        drCustomers = cmdSelect.ExecuteReader(CommandBehavior.CloseConnection)

        ' Prevent control updates until the combo box is fully populated.
        ComboBox1.BeginUpdate()

        ' Iterate over the DataReader object, filling the combo box with 
        ' the customer data.
        Do While drCustomers.Read()
            ' GetString(0) reads CompanyName, the only selected column; a NULL company name would
            ' throw here.
            ComboBox1.Items.Add(drCustomers.GetString(0))
        Loop
        ' Closing the DataReader also closes the connection.
        drCustomers.Close()

        ' Allow control updates once the combo box is fully populated.
        ComboBox1.EndUpdate()
    End Sub

    ''' <summary>
    ''' Esc also runs this, since the button is the CancelButton.
    ''' </summary>
    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As _
     System.EventArgs) Handles btnQuit.Click
        ' Close the Form.
        Close()
    End Sub

End Class
