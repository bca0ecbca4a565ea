Imports System.Xml
''' <summary>
''' Runs activation by filling three cascading combo boxes (state, city, affiliate) from XML lists
''' fetched under a fixed web base, then downloading the chosen affiliate's settings file. Load
''' saves the shared ModMain.strWebPath and points it at that base, and every later fetch builds its
''' URL from it. AddXML selects the first item it adds, which fires the next level's
''' SelectedIndexChanged handler, so one selection reloads every list below it. Register saves the
''' settings into the working directory and calls GetSettings, while Cancel restores the saved path.
''' </summary>
Public Class FrmActivate
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Value of ModMain.strWebPath from before Load replaced it. Only Cancel puts it back.
    ''' </summary>
    Dim strOriginalPath As String
#Region " Windows Form Designer generated code "

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		
    End Sub

#End Region
    Private Sub lblWeb_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblWeb.LinkClicked
        System.Diagnostics.Process.Start(Me.lblWeb.Text)
    End Sub

    Private Sub FrmActivate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.strOriginalPath = ModMain.strWebPath
        ModMain.strWebPath = "http://www.rosterpublisher.example/transroster"
        Dim xmlDoc As New Xml.XmlDocument
        ' The resolver is cleared before each load, so DTDs or entities referenced by the fetched
        ' XML are not resolved.
        xmlDoc.XmlResolver = Nothing
        Try
            xmlDoc.Load(ModMain.strWebPath & "/states.xml")
            AddXML(xmlDoc.DocumentElement, Me.CmbStates)
            xmlDoc = Nothing
        Catch ex As Exception
            ' Any failure lands here and disables registration, including an empty states list,
            ' which makes AddXML's SelectedIndex = 0 throw.
            MsgBox("Connection not present." & ControlChars.CrLf & "Please connect to the internet prior to registration.", vbExclamation + vbOKOnly, "Connection Error")
            CmdRegister.Enabled = False
        End Try
        ' This runs after the Try, so a default state is shown even when the states list could not
        ' be fetched.
        CmbStates.Text = "Idaho"
        xmlDoc = Nothing
    End Sub
    Private Sub AddXML(ByRef inXmlNode As XmlNode, ByRef cmb As ComboBox)
        'Fill a combo
        Dim insXmlNode As XmlNode
        Dim i As Long
        Dim strNodeValue As String
        For i = 0 To inXmlNode.ChildNodes.Count - 1
            insXmlNode = inXmlNode.ChildNodes(i)
            ' Each child element contributes the value of its first attribute, in document order.
            ' A child with no attributes would throw here.
            strNodeValue = insXmlNode.Attributes(0).InnerXml
            cmb.Items.Add(strNodeValue)
        Next
        ' This raises SelectedIndexChanged, which drives the cascade. On an empty list it throws
        ' into the caller's Catch.
        cmb.SelectedIndex = 0
    End Sub

    Private Sub CmbStates_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbStates.SelectedIndexChanged
        Me.CmbCities.Items.Clear()
        Me.CmbCities.Text = ""
        Me.CmbAffiliates.Items.Clear()
        Me.CmbAffiliates.Text = ""
        ' Site-wide affiliates are added first. When the cities list selects its first entry, the
        ' city handler clears them and reloads them together with that city's own affiliates.
        LoadMainAffiliates()
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc.XmlResolver = Nothing
        Try
            ' For example, state X gives <base>/X/cities.xml. On any failure the cities list stays
            ' empty.
            xmlDoc.Load(ModMain.strWebPath & "/" & Me.CmbStates.Text & "/cities.xml")
            AddXML(xmlDoc.DocumentElement, Me.CmbCities)
            xmlDoc = Nothing

        Catch ex As XmlException
            Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    Private Sub CmbCities_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCities.SelectedIndexChanged
        Me.CmbAffiliates.Items.Clear()
        Me.CmbAffiliates.Text = ""
        LoadMainAffiliates()
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc.XmlResolver = Nothing
        Try
            ' The URL is built as <base>/<state>/<city>/affiliates.xml.
            xmlDoc.Load(ModMain.strWebPath & "/" & Me.CmbStates.Text & "/" & Me.CmbCities.Text & "/affiliates.xml")
            AddXML(xmlDoc.DocumentElement, Me.CmbAffiliates)
            xmlDoc = Nothing
        Catch ex As XmlException
            Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    Private Sub GetInfo(ByRef inXmlNode As XmlNode)
        Dim insXmlNode As XmlNode
        Dim i As Long
        For i = 0 To inXmlNode.ChildNodes.Count - 1

            insXmlNode = inXmlNode.ChildNodes(i)
            ' A child matches on its first attribute. Its third attribute then becomes the base
            ' path, and the last match wins. With no match the path is unchanged.
            If insXmlNode.Attributes(0).InnerXml = Me.CmbAffiliates.Text Then
                ModMain.strWebPath = insXmlNode.Attributes(2).InnerXml
            End If
        Next
    End Sub

    Private Sub CmdRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdRegister.Click
        If Not Me.CmbAffiliates.Text = "" Then

            Dim xmlDoc As New Xml.XmlDocument
            xmlDoc.XmlResolver = Nothing
            Try
                ' The nested path <base>/<state>/<city>/<affiliate>/settings.xml is tried first,
                ' and the result is saved as settings.xml in the current directory.
                xmlDoc.Load(ModMain.strWebPath & "/" & Me.CmbStates.Text & "/" & _
                    Me.CmbCities.Text & "/" & Me.CmbAffiliates.Text & "/settings.xml")
                xmlDoc.Save(CurDir() & "\settings.xml")
            Catch
                Try
                    ' The fallback is <base>/<affiliate>/settings.xml. If this also fails, the
                    ' form closes without calling GetSettings.
                    xmlDoc.Load(ModMain.strWebPath & "/" & _
                                Me.CmbAffiliates.Text & "/settings.xml")
                    xmlDoc.Save(CurDir() & "\settings.xml")
                Catch
                    MsgBox("Unable to locate affilliate settings. Default settings will apply.")
                    Me.Close()
                    Exit Sub
                End Try

            End Try
            ' This is reached only after a settings.xml was saved, and strWebPath is left at the
            ' activation base.
            GetSettings()
            Me.Close()
        Else
            MsgBox("No Affiliate Selected, Please Verify your city and state.")
        End If
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        MsgBox("Please Note, this product requires activation to function properly.")
        ModMain.strWebPath = Me.strOriginalPath
        Me.Close()
    End Sub
    Private Sub LoadMainAffiliates()
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc.XmlResolver = Nothing
        Try
            ' Failures are ignored, which leaves only the city affiliates, if any.
            xmlDoc.Load(ModMain.strWebPath & "/affiliates.xml")
            AddXML(xmlDoc.DocumentElement, Me.CmbAffiliates)
            xmlDoc = Nothing
        Catch ex As Exception

        End Try
    End Sub
End Class
