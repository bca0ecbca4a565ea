''' <summary>
''' Manages a list of vehicle records held by the shared Autos object. On load it reads settings,
''' then fills the vehicle, make and model combos. Each form loader copies a list that the matching
''' Autos.Load call has just filled, so the Autos call must come first. Choosing a vehicle copies
''' its fields into the boxes. BoolNew decides whether Save adds a record or updates the selected
''' one. Save also starts a per-VIN log file, which the Log button opens.
''' </summary>
Public Class FrmMain

    ''' <summary>
    ''' True while the boxes hold an unsaved new record; CmdSave_Click reads it to choose AddAuto
    ''' over UpdateSelectedAuto and then clears it.
    ''' </summary>
    Private BoolNew As Boolean

    Private Sub FrmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The path is built from the current working directory, so the image is looked up relative
        ' to wherever the program was started.
        Piclogo.Image = Image.FromFile(CurDir() & "/img/logo.bmp")


        GetSettings()
        If Not BoolRegistered Then
            ' ShowDialog is modal, so loading pauses until the activation form closes.
            Dim Activate As New FrmActivate
            Activate.ShowDialog()
        End If

        LblLink.Text = StrIndexPath

        BoolNew = False

        Autos.LoadAutos()
        LoadAutos()
        Autos.LoadMakes()
        LoadMakes()


        Try
            ' Selecting index 0 raises CmbAuto_SelectedIndexChanged, which fills the boxes; with
            ' no saved vehicles the assignment throws and the form switches to new-record mode.
            CmbAuto.SelectedIndex = 0
        Catch
            CmbAuto.Enabled = False
            BoolNew = True
            CmbMakes.SelectedIndex = 0
        End Try

    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click

        BoolNew = True
        CmbAuto.Enabled = False

        TxtYear.Text = ""
        ' When the index changes, CmbMakes_SelectedIndexChanged reloads the model list for the
        ' first make.
        CmbMakes.SelectedIndex = 0
        TxtVin.Text = ""
        TxtMiles.Text = ""
        TxtAverage.Text = ""
        LblNextService.Text = ""

    End Sub

    Private Sub CmbMakes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbMakes.SelectedIndexChanged
        Autos.LoadModels(CmbMakes.Text)
        LoadModels()
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        Try
            Autos.DeleteAuto(CmbAuto.Text)
            Autos.LoadAutos()
            LoadAutos()
            ' An empty list after deleting makes this throw; the form then takes a new record.
            CmbAuto.SelectedIndex = 0

        Catch
            ' Reusing the Add handler clears the boxes and sets BoolNew.
            CmdAdd_Click(CmdAdd, EventArgs.Empty)
        End Try
    End Sub
    Private Sub CmbAuto_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbAuto.SelectedIndexChanged

        Autos.LoadSelectedAuto(CmbAuto.Text)

        TxtYear.Text = Autos.Year
        CmbMakes.Text = Autos.Make
        CmbModels.Text = Autos.Model
        TxtVin.Text = Autos.VinNumber

        ' Mileage is projected from the service date: 10 days past it at an average of 30 turns
        ' 12000 into 12300. The record is then written back with its VIN as both the old and new
        ' key.
        If Today > Autos.ServiceDate Then
            Autos.CurrentMileage = Autos.CurrentMileage + (DateDiff(DateInterval.Day, Autos.ServiceDate, Today) * Autos.AverageMiles)
            Autos.UpdateSelectedAuto(Autos.VinNumber, Autos.VinNumber)
        End If

        TxtMiles.Text = Autos.CurrentMileage
        TxtAverage.Text = Autos.AverageMiles

        ' A completed service shows the next interval; otherwise the stored ServiceMiles target is
        ' shown.
        If Autos.ServiceComplete = True Then
            LblNextService.Text = "Next Service at " & Autos.GetNextServiceMiles() & " miles due by " & Autos.GetServiceDate(Autos.GetNextServiceMiles())
        Else
            LblNextService.Text = "Next Service at " & Autos.ServiceMiles & " miles due by " & Autos.GetServiceDate(Autos.GetServiceMiles())
        End If

    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        If TxtVin.Text = "" Then
            MsgBox("You need to enter a valid VIN Number to create a record.", MsgBoxStyle.Exclamation, "Trans-Roster Error")
            Exit Sub
        End If

        ' Or evaluates all three checks; any one non-numeric box rejects the save.
        If IsNumeric(TxtYear.Text) = False Or IsNumeric(TxtMiles.Text) = False Or IsNumeric(TxtAverage.Text) = False Then
            MsgBox("Invalid Entry, check values before saving this record.", MsgBoxStyle.Exclamation, "Invalid Entry")
            Exit Sub
        End If
        Autos.Year = TxtYear.Text
        Autos.Make = CmbMakes.Text
        Autos.Model = CmbModels.Text
        Autos.CurrentMileage = TxtMiles.Text
        Autos.AverageMiles = TxtAverage.Text
        ' The service date and target miles are recalculated from the entered values on every
        ' save, before the add or update.
        Autos.ServiceDate = Autos.GetServiceDate(Autos.GetServiceMiles())
        Autos.ServiceMiles = Autos.GetServiceMiles()

        If BoolNew Then
            BoolNew = False
            Autos.VinNumber = TxtVin.Text
            Autos.AddAuto()
            CmbAuto.Items.Add(TxtVin.Text)

        Else
            ' The VIN of the last selected record locates it, and the box text becomes its VIN.
            Autos.UpdateSelectedAuto(Autos.VinNumber, TxtVin.Text)
        End If

        CmbAuto.Text = Autos.VinNumber
        CmbAuto.Enabled = True


        ' The header starts a new log; an existing log keeps its entries.
        If Dir(CurDir() & "\logs\" & Autos.VinNumber & ".txt") <> "" Then Exit Sub
        ' File number 1 is opened in Output mode, which creates the file; the logs folder must
        ' already exist.
        FileOpen(1, CurDir() & "\logs\" & Autos.VinNumber & ".txt", OpenMode.Output)
        Print(1, Autos.Year & " " & Autos.Make & " " & Autos.Model & " VIN# " & Autos.VinNumber & " Maintenance Log")
        Print(1, vbCrLf)
        Print(1, vbCrLf)
        Print(1, "Date Complete" & vbTab & "Total Miles" & vbTab & "Scheduled Mileage" & vbTab & "Cost" & vbTab & "Location")
        Print(1, vbCrLf)
        Print(1, "________________________________________________________________________")
        Print(1, vbCrLf)
        FileClose(1)
    End Sub
    Private Sub CmbMakes_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles CmbMakes.KeyPress
        ComboAutoComplete(CmbMakes)
    End Sub

    Private Sub CmbModels_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles CmbModels.KeyPress
        ComboAutoComplete(CmbModels)
        ' Marking the key handled stops the models combo from acting on it; the makes combo leaves
        ' its key unhandled.
        eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Completes the combo's text to the first item that begins with the letters typed so far,
    ''' the completed part selected so the next key replaces it. It runs once the key press has
    ''' reached the text.
    ''' </summary>
    Private Sub ComboAutoComplete(ByVal cmb As ComboBox)
        BeginInvoke(New MethodInvoker(Sub()
                                          ' Typing "TO" with "TOYOTA" listed selects that item,
                                          ' then highlights "YOTA" from position 2 for 4
                                          ' characters.
                                          Dim StrTyped As String = cmb.Text.Substring(0, cmb.SelectionStart)
                                          Dim IntFound As Integer = cmb.FindString(StrTyped)
                                          If StrTyped = "" Or IntFound < 0 Then Exit Sub
                                          cmb.SelectedIndex = IntFound
                                          cmb.Select(StrTyped.Length, cmb.Text.Length - StrTyped.Length)
                                      End Sub))
    End Sub

    Private Sub LoadAutos()

        CmbAuto.Items.Clear()

        ' Autos.xAuto is the loop variable, so afterwards it and Autos' properties hold the last
        ' record. Child nodes are read by position: year, make, model, VIN, mileage, average,
        ' service date, service miles, completion flag.
        For Each Autos.xAuto In Autos.AutoList

            Autos.Year = Autos.xAuto.ChildNodes.Item(0).InnerText
            Autos.Make = Autos.xAuto.ChildNodes.Item(1).InnerText
            Autos.Model = Autos.xAuto.ChildNodes.Item(2).InnerText
            Autos.VinNumber = Autos.xAuto.ChildNodes.Item(3).InnerText
            Autos.CurrentMileage = Autos.xAuto.ChildNodes.Item(4).InnerText
            Autos.AverageMiles = Autos.xAuto.ChildNodes.Item(5).InnerText
            Autos.ServiceDate = Autos.xAuto.ChildNodes.Item(6).InnerText
            Autos.ServiceMiles = Autos.xAuto.ChildNodes.Item(7).InnerText
            Autos.ServiceComplete = Autos.xAuto.ChildNodes.Item(8).InnerText

            CmbAuto.Items.Add(Autos.VinNumber)

        Next

    End Sub
    Private Sub LoadMakes()
        CmbMakes.Items.Clear()

        For Each Autos.xMake In Autos.MakeList
            ' Makes are shown in upper case whatever their stored case.
            CmbMakes.Items.Add(UCase(Autos.xMake.ChildNodes.Item(0).InnerText))

        Next
    End Sub
    Private Sub LoadModels()
        CmbModels.Items.Clear()

        For Each Autos.xModel In Autos.ModelList

            CmbModels.Items.Add(UCase(Autos.xModel.ChildNodes.Item(0).InnerText))

        Next
        ' Selecting the first model fills CmbModels.Text; with no models for the make, this
        ' assignment throws.
        CmbModels.SelectedIndex = 0
    End Sub

    Private Sub CmdSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSchedule.Click


        IntMileage = Autos.ServiceMiles
        ' For a numeric variable, Nothing compares equal to 0, so a record without service miles
        ' opens the schedule at 5000.
        If IntMileage = Nothing Then
            IntMileage = 5000
        End If

        Dim FrmSchedule As New FrmSchedule
        FrmSchedule.Show()

    End Sub

    Private Sub CloseForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' End stops the whole program once the main form closes.
        Autos = Nothing


        End
    End Sub


    Private Sub CmdLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdLog.Click
        Try
            ' Any failure to open the log, such as a missing file, is ignored.
            Process.Start(CurDir() & "\logs\" & Autos.VinNumber & ".txt")
        Catch

        End Try
    End Sub
    Private Sub Piclogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Piclogo.Click

        ' Process.Start passes a web address to the system's default browser.
        Process.Start("http://www.vendor-site.example")

    End Sub

End Class
