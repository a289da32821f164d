' Edits the XSLT transformation list of a task's configuration inside a user control. LoadData
' disables the control and starts a background worker. Its DoWork marshals back to the UI thread,
' fills the type and class combos and the list view from the shared TaskConfigurationManagement
' object, then enables or disables the control by licence type. The user adds rows, edits them
' (the context menu puts the chosen row into the add button's Tag) or deletes them; each row holds
' the export type in its Tag and the class, XSLT path and output file name in sub-items 1 to 3.
' StoreData reads the rows back into XSLTInfo objects, serialises the configuration and writes the
' XML to the task properties, cancelling the command on failure.
#Region " -- Imports -- "

Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library
Imports ePDMGatewayStandard2014

Imports EPDM.Interop.epdm

#End Region

Public Class ucTaskTransformationXSLT

#Region " -- Members -- "

    ''' <summary>
    ''' Configuration manager received from the caller; the checkbox handler and StoreData write
    ''' into its Configuration, so changes land in the caller's object.
    ''' </summary>
    Private rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData)
    Private _riedmVault As IEdmVault11
    Private _ValidatedFont As System.Drawing.Font
    Private _DefautFont As System.Drawing.Font
    ''' <summary>
    ''' The single popup editor opened by a double-click on a list cell; it is closed and disposed
    ''' before another opens and whenever the control is entered.
    ''' </summary>
    Dim oFormPropValue As swffModifyProp
    Private ePDMGStandard As ePDMGatewayStandard2014.Standard
    Public Property isSwExport As Boolean
#End Region

#Region " -- Constructors / Destructor -- "

    ''' <summary>
    ''' Keeps the vault, the shared configuration manager and the standard object that every handler
    ''' below uses for lookups and logging.
    ''' </summary>
    Public Sub New(ByVal v_riedmVault As IEdmVault11, _
                   ByRef r_rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), _
                   ByVal _ePDMGStandard As ePDMGatewayStandard2014.Standard)


        Me.InitializeComponent()
        Me._riedmVault = v_riedmVault
        Me.rtcmTaskConfigMng = r_rtcmTaskConfigMng
        Me.ePDMGStandard = _ePDMGStandard

    End Sub

    ''' <summary>
    ''' Sets up only the designer controls; the vault, configuration and ePDMGStandard fields stay
    ''' Nothing with this constructor.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region

#Region " -- Methods Backgrounder -- "
    ''' <summary>
    ''' Cancellation support is switched on because StoreData calls CancelAsync while a load is
    ''' running, and BackgroundWorker throws on CancelAsync without it.
    ''' </summary>
    Private WithEvents BackgroundWorker1 As New System.ComponentModel.BackgroundWorker With {.WorkerSupportsCancellation = True}

    Private Sub LoadDataBackground()
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            ' DoWork starts on a pool thread, so it re-invokes itself synchronously on the UI
            ' thread and returns; all the control updates below therefore run on the UI thread
            ' while the worker thread waits.
            If Me.InvokeRequired Then
                Me.Invoke(New System.ComponentModel.DoWorkEventHandler(AddressOf BackgroundWorker1_DoWork), sender, e)
                Exit Sub
            End If

            '--- Start
            Me.ePDMGStandard.mcmyCAD.TraductionsForm(Me, Me, ToolTip1)
            '--- End

            ' Charge si on utilise les xslt ou pas
            Me.cbxUseXSLT.Checked = Me.rtcmTaskConfigMng.Configuration.UseXSLT
            ' Setting Checked above also fires cbxUseXSLT_CheckedChanged, which writes the same
            ' value back into the configuration.
            Me.swfpgxsl.Enabled = Me.cbxUseXSLT.Checked

            ' Chargement des combobox
            Me.swfcbTypeExport.Items.Clear()
            ' The order of these three items matters: the selected index is stored as the row's
            ' type in the add handler and turned back into a document type by StoreData, so index
            ' 0 is the article entry, 3 the folder entry, and 1, 2 and 4 the types with no class.
            Me.swfcbTypeExport.Items.Add(Me.ePDMGStandard.mcmyCAD.Traduction2("ucTaskTransformationXSLT.msg001", "", "", "", "", "", ""))
            Me.swfcbTypeExport.Items.Add(Me.ePDMGStandard.mcmyCAD.Traduction2("ucTaskTransformationXSLT.msg002", "", "", "", "", "", ""))
            Me.swfcbTypeExport.Items.Add(Me.ePDMGStandard.mcmyCAD.Traduction2("ucTaskTransformationXSLT.msg003", "", "", "", "", "", ""))

            Dim lstClasseArt As List(Of TaskConfigData.ClasseData)
            lstClasseArt = Me.rtcmTaskConfigMng.Configuration.ListClasseArticle

            Dim lstClasseFolder As List(Of TaskConfigData.ClasseData)
            lstClasseFolder = Me.rtcmTaskConfigMng.Configuration.ListClasseFolder

            Me.swfcbClassArt.Items.Clear()
            Me.swfcbClassFolder.Items.Clear()
            ' Both class combos start with the same placeholder text at index 0, which the
            ' SelectedIndex = 0 lines below show by default.
            Me.swfcbClassArt.Items.Add(Me.ePDMGStandard.mcmyCAD.Traduction2("ucTaskTransformationXSLT.msg004", "", "", "", "", "", ""))
            Me.swfcbClassFolder.Items.Add(Me.ePDMGStandard.mcmyCAD.Traduction2("ucTaskTransformationXSLT.msg004", "", "", "", "", "", ""))

            If Me.rtcmTaskConfigMng.Configuration.UseClassArticle Then
                ' Chargement des classes d'articles

                If Not lstClasseArt Is Nothing Then
                    ' AddClasseArticle skips names already present, so duplicates in the
                    ' configured list show only once.
                    lstClasseArt.ForEach(AddressOf AddClasseArticle)
                End If

                Me.swfcbClassArt.SelectedIndex = 0
                Me.swfcbClassArt.Refresh()
            Else
                ' When article classes are not used, the combo only shows the placeholder text and
                ' is locked.
                Me.swfcbClassArt.Text = Me.ePDMGStandard.mcmyCAD.Traduction2("ucTaskTransformationXSLT.msg004", "", "", "", "", "", "")
                Me.swfcbClassArt.Enabled = False
            End If

            If Me.rtcmTaskConfigMng.Configuration.UseClassFolder Then
                ' Chargement des classes de dossiers

                If Not lstClasseFolder Is Nothing Then
                    lstClasseFolder.ForEach(AddressOf AddClasseFolder)
                End If

                Me.swfcbClassFolder.SelectedIndex = 0
                Me.swfcbClassFolder.Refresh()
            Else
                Me.swfcbClassFolder.Enabled = False
            End If

            Me.lvItemsXslt.Items.Clear()

            Dim obXSLT As List(Of TaskConfigData.XSLTInfo)
            obXSLT = Me.rtcmTaskConfigMng.Configuration.ListXSLT

            If Not obXSLT Is Nothing Then
                obXSLT.ForEach(AddressOf AddListXSLT)
            End If

            ' Called directly to set the checkbox background image for the panel's current enabled
            ' state, since EnabledChanged has not fired yet.
            Me.UserPanel1_EnabledChanged(Nothing, Nothing)

            ' Analyse du type de license et modifications des affichages


            Select Case Me.ePDMGStandard.mcmyCAD.TypeLicence
                ' Export-only licence: unchecking XSLT also clears UseXSLT in the configuration
                ' through the CheckedChanged handler, and the whole control is disabled.
                Case clmyCAD.e_TypeLicence.eExport3DOnly
                    Me.cbxUseXSLT.Checked = False
                    Me.Enabled = False

                Case clmyCAD.e_TypeLicence.eMigrationOnly, clmyCAD.e_TypeLicence.eUnKnow
                    ' The two folder types (indexes 3 and 4) are offered only here, for the
                    ' Migration tool; with other tools the combo keeps its three article entries.
                    If Me.rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Migration Then
                        Me.swfcbTypeExport.Items.Add(Me.ePDMGStandard.mcmyCAD.Traduction2("ucTaskTransformationXSLT.msg005", "", "", "", "", "", ""))
                        Me.swfcbTypeExport.Items.Add(Me.ePDMGStandard.mcmyCAD.Traduction2("ucTaskTransformationXSLT.msg006", "", "", "", "", "", ""))
                    End If
                    Me.Enabled = True
                Case Else
                    ' Any other licence type leaves the control disabled, as LoadData already set
                    ' it.
                    Me.Enabled = False
            End Select

            Me.Refresh()

        Catch ex As Exception
            ' Any failure while filling the controls is only logged; the control keeps whatever
            ' state it reached, possibly still disabled.
            Me.ePDMGStandard.myCAD_WriteInLog("Error in BackgroundWorker1", False)
            Me.ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

        Me.Refresh()
    End Sub
#End Region


#Region " -- Methods Public -- "

    ''' <summary>
    ''' Disables the control until the worker's DoWork decides from the licence whether to enable it
    ''' again. RunWorkerAsync throws if a load is still running; the Catch here logs that.
    ''' </summary>
    Public Sub LoadData(ByVal r_edmCmd As EdmCmd)
        Try

            Me.Enabled = False
            LoadDataBackground()

        Catch ex As Exception
            Me.ePDMGStandard.myCAD_WriteInLog("Error in LoadData", False)
            Me.ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the list view rows into the configuration and saves the serialised XML into the task
    ''' properties carried by r_edmCmd.mpoExtra. It leaves normally when the save succeeds or when a
    ''' load is still running. It sets mbCancel when serialisation fails or anything throws.
    ''' </summary>
    Public Sub StoreData(ByVal r_edmCmd As EdmCmd)
        Dim r_edmTaskProperties As IEdmTaskProperties
        Dim strXmlData As String = ""

        Try

            ' Si le task a déja été enregistrée et quelle est en cours d'execution
            ' Cela signifie qu'il y a eu double clic sur l'icon ou problème
            ' Donc, un case a cocher pour dire d'ignorer le multi lancement, ou alors gérer le multiclick accidentel
            If BackgroundWorker1.IsBusy Then
                ' Requests cancellation of the running load and leaves without saving and without
                ' touching mbCancel.
                BackgroundWorker1.CancelAsync()
                Exit Sub
            End If

            ' Chargement des fichier XSLT
            Dim obtmpListXSLT As New List(Of TaskConfigData.XSLTInfo)

            Dim obItem As TaskConfigData.XSLTInfo = Nothing

            If lvItemsXslt.Items.Count <> 0 Then

                ' Lecture des élements de la liste
                For Each lvItem As ListViewItem In lvItemsXslt.Items
                    ' Sub-items 1, 2 and 3 are read as class, XSLT path and output file name, the
                    ' same order AddListXSLT and the add handler write them; the Tag holds the
                    ' type number.
                    obItem = New TaskConfigData.XSLTInfo(CInt(lvItem.Tag), lvItem.SubItems(1).Text, lvItem.SubItems(2).Text, lvItem.SubItems(3).Text)
                    obtmpListXSLT.Add(obItem)
                Next
            End If

            ' The configuration list is replaced wholesale, so rows deleted in the view disappear
            ' from the saved configuration.
            Me.rtcmTaskConfigMng.Configuration.ListXSLT = obtmpListXSLT

            ' Save XSLT list into the configuration task manager
            r_edmTaskProperties = DirectCast(r_edmCmd.mpoExtra, IEdmTaskProperties)

            ' The same XML is stored under two keys: one built from the task name and one fixed
            ' settings key. An empty string writes nothing, yet still leaves without cancelling.
            If Me.rtcmTaskConfigMng.SaveConfigurationToConfigString(strXmlData) Then
                If strXmlData <> "" Then
                    r_edmTaskProperties.SetValEx("Set-" + r_edmTaskProperties.TaskName, strXmlData)
                    r_edmTaskProperties.SetValEx("ePDMGateway-Settings", strXmlData)
                End If
                Exit Sub
            End If

        Catch ex As Exception
            Me.ePDMGStandard.myCAD_WriteInLog("Error in StoreData", False)
            Me.ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
        ' Reached only when SaveConfigurationToConfigString returns False or an exception was
        ' caught; -1 marks the command cancelled.
        r_edmCmd.mbCancel = -1

    End Sub

    ''' <summary>
    ''' Adds a class name to the article combo unless an item with exactly that text already exists;
    ''' FindStringExact returns -1 when none matches.
    ''' </summary>
    Public Sub AddClasseArticle(ByVal cd As TaskConfigData.ClasseData)
        Try

            ' j'ai ajouté cette vérification de la présence de la classe avant de de ajout
            ' J'avais ajouté cette vérification lors de la modification dans ucsetyoutclas
            If swfcbClassArt.FindStringExact(cd.Name) = -1 Then
                Me.swfcbClassArt.Items.Add(cd.Name)
            End If

        Catch ex As Exception
            Me.ePDMGStandard.myCAD_WriteInLog("Error in AddClasseArticle", False)
            Me.ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Same duplicate check as AddClasseArticle, applied to the folder-class combo.
    ''' </summary>
    Public Sub AddClasseFolder(ByVal cd As TaskConfigData.ClasseData)
        Try
            If swfcbClassFolder.FindStringExact(cd.Name) = -1 Then
                Me.swfcbClassFolder.Items.Add(cd.Name)
            End If

        Catch ex As Exception
            Me.ePDMGStandard.myCAD_WriteInLog("Error in AddClasseArticle", False)
            Me.ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

#End Region

#Region " -- Methods Private -- "

    ''' <summary>
    ''' Rebuilds one list view row from a stored XSLTInfo: the display text is looked up from the
    ''' type, the type itself goes in the Tag, then class, path and output name fill sub-items 1 to
    ''' 3. A type outside the five cases gives a row with empty text.
    ''' </summary>
    Private Sub AddListXSLT(ByVal xiXlst As TaskConfigData.XSLTInfo)
        Dim strName As String = ""
        Dim lviTmp As ListViewItem

        Try
            Select Case xiXlst.TypeDocument
                Case TaskConfigData.TypeXSLT.Article
                    strName = Me.ePDMGStandard.mcmyCAD.Traduction2("ucTaskTransformationXSLT.msg001", "", "", "", "", "", "")
                Case TaskConfigData.TypeXSLT.ArticleGlobal
                    strName = Me.ePDMGStandard.mcmyCAD.Traduction2("ucTaskTransformationXSLT.msg002", "", "", "", "", "", "")
                Case TaskConfigData.TypeXSLT.BOM
                    strName = Me.ePDMGStandard.mcmyCAD.Traduction2("ucTaskTransformationXSLT.msg003", "", "", "", "", "", "")
                Case TaskConfigData.TypeXSLT.Dossier
                    strName = Me.ePDMGStandard.mcmyCAD.Traduction2("ucTaskTransformationXSLT.msg005", "", "", "", "", "", "")
                Case TaskConfigData.TypeXSLT.DossierGlobal
                    strName = Me.ePDMGStandard.mcmyCAD.Traduction2("ucTaskTransformationXSLT.msg006", "", "", "", "", "", "")
            End Select

            ' The row is added before its sub-items, so an exception part way leaves a partial row
            ' in the list.
            lviTmp = Me.lvItemsXslt.Items.Add(strName)
            lviTmp.Tag = xiXlst.TypeDocument

            lviTmp.SubItems.Add(xiXlst.TypeArticle)
            lviTmp.SubItems.Add(xiXlst.PathXslt)
            lviTmp.SubItems.Add(xiXlst.NameCreateFile)
        Catch ex As Exception
            Me.ePDMGStandard.myCAD_WriteInLog("Error in AddListXSLT", False)
            Me.ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Works in two modes chosen by btnAddXslt.Tag: Nothing means add a new row, a ListViewItem
    ''' means edit that row in place.
    ''' </summary>
    Private Sub btnAddItemVar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddXslt.Click
        Try
            Dim lviTmp As ListViewItem
            ' Add mode appends the row first and removes it again if a later check fails, so a
            ' rejected entry never stays in the list.
            If Me.btnAddXslt.Tag Is Nothing Then

                ' verification des différentes informations
                ' si je peux dire qu'il y a eu ajout ou pas car existe déjà (Récupère info avant).
                If Me.swfcbTypeExport.SelectedIndex = -1 Then
                    MessageBox.Show(Me.ePDMGStandard.mcmyCAD.Traduction("msg001", "", "", "", "", ""), "PDM Gateway", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ' The combo index becomes the row's type number, so the combo's item order has to
                ' line up with the type numbers StoreData passes to XSLTInfo.
                lviTmp = Me.lvItemsXslt.Items.Add(Me.swfcbTypeExport.Text)
                lviTmp.Tag = Me.swfcbTypeExport.SelectedIndex

                ' Article type needs an article class and folder type needs a folder class; other
                ' types get an empty class column so the path still lands in sub-item 2.
                If Me.swfcbTypeExport.SelectedIndex = 0 Then
                    If Me.swfcbClassArt.Text = "" Then
                        MessageBox.Show(Me.ePDMGStandard.mcmyCAD.Traduction("msg002", "", "", "", "", ""), "PDM Gateway", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        lviTmp.Remove()
                        Exit Sub
                    End If

                    lviTmp.SubItems.Add(Me.swfcbClassArt.Text)
                ElseIf Me.swfcbTypeExport.SelectedIndex = 3 Then
                    If Me.swfcbClassFolder.Text = "" Then
                        MessageBox.Show(Me.ePDMGStandard.mcmyCAD.Traduction("msg002-1", "", "", "", "", ""), "PDM Gateway", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        lviTmp.Remove()
                        Exit Sub
                    End If

                    lviTmp.SubItems.Add(Me.swfcbClassFolder.Text)
                ElseIf Me.swfcbTypeExport.SelectedIndex = 1 Or Me.swfcbTypeExport.SelectedIndex = 2 Or Me.swfcbTypeExport.SelectedIndex = 4 Then
                    lviTmp.SubItems.Add("")
                End If

                ' The path must name an existing file whose extension, compared in lower case, is
                ' one of the three listed.
                If IO.File.Exists(Me.swftxtPathXslt.Text) AndAlso (ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.EPDMGetExtension(Me.swftxtPathXslt.Text).ToLower = ".xslt" Or ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.EPDMGetExtension(Me.swftxtPathXslt.Text).ToLower = ".xsl" Or ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.EPDMGetExtension(Me.swftxtPathXslt.Text).ToLower = ".xlst") Then
                    lviTmp.SubItems.Add(Me.swftxtPathXslt.Text)

                Else
                    MessageBox.Show(Me.ePDMGStandard.mcmyCAD.Traduction("msg003", "", "", "", "", ""), "PDM Gateway", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    lviTmp.Remove()
                    Exit Sub
                End If

                ' An output file name is kept only when the new-file checkbox is ticked; otherwise
                ' an empty string holds column 3 in place.
                If Me.swfcbNewFile.Checked = True Then
                    lviTmp.SubItems.Add(Me.swftbNewFile.Text)
                Else
                    lviTmp.SubItems.Add("")
                End If
            Else

                ' Edit mode: the row stored by tsmiModif_Click is changed in place, and the class
                ' is taken from whichever combo matches the type, as in add mode.
                lviTmp = CType(Me.btnAddXslt.Tag, ListViewItem)

                lviTmp.Text = Me.swfcbTypeExport.Text
                lviTmp.Tag = Me.swfcbTypeExport.SelectedIndex

                If Me.swfcbTypeExport.SelectedIndex = 0 Then
                    lviTmp.SubItems(1).Text = Me.swfcbClassArt.Text
                ElseIf Me.swfcbTypeExport.SelectedIndex = 3 Then
                    lviTmp.SubItems(1).Text = Me.swfcbClassFolder.Text
                Else
                    lviTmp.SubItems(1).Text = ""
                End If

                If IO.File.Exists(Me.swftxtPathXslt.Text) AndAlso (ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.EPDMGetExtension(Me.swftxtPathXslt.Text).ToLower = ".xslt" Or ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.EPDMGetExtension(Me.swftxtPathXslt.Text).ToLower = ".xsl" Or ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.EPDMGetExtension(Me.swftxtPathXslt.Text).ToLower = ".xlst") Then
                    lviTmp.SubItems(2).Text = Me.swftxtPathXslt.Text
                    If Me.swfcbNewFile.Checked = True Then
                        lviTmp.SubItems(3).Text = Me.swftbNewFile.Text
                    Else
                        lviTmp.SubItems(3).Text = ""
                    End If
                Else
                    ' An invalid path stops here with the type and class already changed, and the
                    ' button stays in edit mode because its Tag is not cleared.
                    MessageBox.Show(Me.ePDMGStandard.mcmyCAD.Traduction("msg003", "", "", "", "", ""), "PDM Gateway", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                'Modification fin ajoute
                Me.btnAddXslt.Tag = Nothing
                ' Clearing the Tag and restoring the label returns the button to add mode.
                Me.btnAddXslt.Text = Me.ePDMGStandard.mcmyCAD.Traduction("ucTaskTransformationXSLT.msg007", "", "", "", "", "")

            End If

        Catch ex As Exception
            Me.ePDMGStandard.myCAD_WriteInLog("Error in btnAddItemVar_Click", False)
            Me.ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the column under the mouse by walking columns in display order. Their running widths
    ''' give each column's left and right edges. Example with widths 100, 150 and 200 and a click at
    ''' x=180: the first column spans 0 to 100, the second 100 to 250, so the second is chosen.
    ''' </summary>
    Private Sub lvItems_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvItemsXslt.DoubleClick
        Try
            If Me.lvItemsXslt.SelectedItems.Count = 0 Then Exit Sub
            Dim lvItemTmp As ListViewItem = Me.lvItemsXslt.SelectedItems(0)
            'Recuperer la position de la colonne à modifier
            Dim iXposColomm As Integer = Me.lvItemsXslt.PointToClient(System.Windows.Forms.Cursor.Position).X
            Dim lsviSubItemtmp As ListViewItem.ListViewSubItem = Nothing
            Dim iWidthLeft As Integer = 0
            Dim iWidthRight As Integer = 0
            Dim iXpos As Integer
            Dim ItemIndex As Integer
            Dim lvRectIt As Drawing.Rectangle
            'Récupération du subitem s'il existe
            For I As Integer = 0 To Me.lvItemsXslt.Columns.Count - 1
                ' The inner loop finds the column shown at display position I. Each pass adds only
                ' that one column's width before leaving.
                For lvCol As Integer = 0 To Me.lvItemsXslt.Columns.Count - 1
                    If Me.lvItemsXslt.Columns(lvCol).DisplayIndex = I Then
                        iWidthRight = iWidthRight + Me.lvItemsXslt.Columns(lvCol).Width
                        If iWidthLeft < iXposColomm AndAlso iXposColomm < iWidthRight Then

                            ItemIndex = lvCol
                            lsviSubItemtmp = lvItemTmp.SubItems(lvCol)
                            lvRectIt = lsviSubItemtmp.Bounds

                            Exit For
                        End If
                        iWidthLeft = iWidthRight
                        Exit For
                    End If
                Next
                If lsviSubItemtmp IsNot Nothing Then Exit For
            Next
            iXpos = 0
            For J As Integer = 0 To Me.lvItemsXslt.Columns.Count - 1
                ' Sums the widths of all columns shown left of the hit column; in the example
                ' above iXpos becomes 100.
                If Me.lvItemsXslt.Columns(J).DisplayIndex < Me.lvItemsXslt.Columns(ItemIndex).DisplayIndex Then
                    iXpos = iXpos + Me.lvItemsXslt.Columns(J).Width
                End If
            Next

            ' Any earlier popup is closed before deciding whether to open a new one, so a
            ' double-click outside a cell or on a cell without a Tag just closes it.
            If Not Me.oFormPropValue Is Nothing Then
                Me.oFormPropValue.Close()
                Me.oFormPropValue.Dispose()
                Me.oFormPropValue = Nothing
            End If

            If lsviSubItemtmp Is Nothing Then Exit Sub
            ' The popup opens only for a sub-item that carries a Tag.
            If lsviSubItemtmp.Tag Is Nothing Then Exit Sub

            Me.oFormPropValue = New swffModifyProp
            Me.oFormPropValue.stValProp = lsviSubItemtmp.Text
            Me.oFormPropValue.swftxtValue.Text = lsviSubItemtmp.Text
            Me.oFormPropValue.lsvItem = lsviSubItemtmp
            Me.oFormPropValue.dbWidth = lvRectIt.Width
            ' The popup position is built from this control's location, the panel offset, the cell
            ' bounds and fixed pixel offsets. Only the Top taken from locItem and a Left computed
            ' from the cell's X are applied.
            With Me.Location
                Dim posUcX As Integer = .X
                Dim posUcY As Integer = .Y
                Dim locItem As New Point(posUcX _
                                     + iXpos _
                                     + Me.Panel1.Location.X + 7, posUcY + Me.Panel1.Location.Y + 57 + lvRectIt.Y)

                Me.oFormPropValue.StartPosition = FormStartPosition.Manual
                Me.oFormPropValue.Left = lvRectIt.X + Me.Left + 18
                Me.oFormPropValue.Top = locItem.Y
            End With
            ' Shows the text box variant of the popup and keeps it above other windows.
            Me.oFormPropValue.swfcbValue.Visible = False
            Me.oFormPropValue.swftxtValue.Visible = True
            Me.oFormPropValue.Visible = True
            Me.oFormPropValue.TopMost = True

        Catch ex As Exception
            Me.ePDMGStandard.myCAD_WriteInLog("Error in lvItems_DoubleClick", False)
            Me.ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Entering the control closes a visible popup editor. If closing throws, the reference is
    ''' still dropped so a new one can be created later.
    ''' </summary>
    Private Sub ucClassesDefinition_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        Try
            If Not Me.oFormPropValue Is Nothing Then
                If Me.oFormPropValue.Visible Then
                    Me.oFormPropValue.Close()
                    Me.oFormPropValue.Dispose()
                    Me.oFormPropValue = Nothing
                End If
            End If

        Catch ex As Exception
            Me.oFormPropValue = Nothing
            Me.ePDMGStandard.myCAD_WriteInLog("Error in ucClassesDefinition_Enter", False)
            Me.ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Switches the input fields to the chosen type. Article (0) shows the article class combo and
    ''' folder (3) shows the folder class combo; both untick and lock the output file name. Types 1,
    ''' 2 and 4 disable both class combos and allow an output file name.
    ''' </summary>
    Private Sub swfcbTypeExport_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbTypeExport.SelectedIndexChanged
        Try
            ' Si choix Article on affiche la combo des classes d'article
            ' et on autorise pas de créer un nouveau fichier. Dans ce cas c'est le nom de l'article qui sera utilisé
            ' Sinon on affiche pas la combobox des classes d'article
            If Me.swfcbTypeExport.SelectedIndex = 0 Then
                Me.swfcbClassArt.Enabled = True
                Me.swfcbClassArt.Visible = True
                Me.swfcbClassFolder.Visible = False
                Me.swfcbNewFile.Enabled = False
                Me.swfcbNewFile.Checked = False
                Me.swftbNewFile.Enabled = False
            ElseIf Me.swfcbTypeExport.SelectedIndex = 1 Or Me.swfcbTypeExport.SelectedIndex = 2 Or Me.swfcbTypeExport.SelectedIndex = 4 Then
                Me.swfcbClassArt.Enabled = False
                Me.swfcbClassFolder.Enabled = False
                Me.swfcbNewFile.Enabled = True
                Me.swftbNewFile.Enabled = True
            ElseIf Me.swfcbTypeExport.SelectedIndex = 3 Then
                Me.swfcbClassFolder.Enabled = True
                Me.swfcbClassFolder.Visible = True
                Me.swfcbClassArt.Visible = False
                Me.swfcbNewFile.Enabled = False
                Me.swftbNewFile.Enabled = False
                Me.swfcbNewFile.Checked = False
            End If

        Catch ex As Exception
            Me.ePDMGStandard.myCAD_WriteInLog("Error in swfcbTypeExport_SelectedIndexChanged", False)
            Me.ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Enables the XSLT settings page and writes the choice straight into the shared configuration,
    ''' so it is kept even before StoreData runs.
    ''' </summary>
    Private Sub cbxUseXSLT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxUseXSLT.CheckedChanged
        Try

            ' Affichage des paramètres des XSLT pour l'export
            Me.swfpgxsl.Enabled = Me.cbxUseXSLT.Checked

            ' Chargement de l'information dans la config
            Me.rtcmTaskConfigMng.Configuration.UseXSLT = Me.cbxUseXSLT.Checked

        Catch ex As Exception
            Me.ePDMGStandard.myCAD_WriteInLog("Error in cbxUseXSLT_CheckedChanged", False)
            Me.ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub lvItemsXslt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lvItemsXslt.KeyDown
        Try
            ' Delete removes the selected rows; Ctrl+A selects every row.
            If e.KeyCode = Keys.Delete Then
                removeXlstList()
            ElseIf e.KeyCode = Keys.A AndAlso (e.Control = True) Then
                For Each lvItem As ListViewItem In Me.lvItemsXslt.Items
                    lvItem.Selected = True
                Next
            End If

        Catch ex As Exception
            Me.ePDMGStandard.myCAD_WriteInLog("Error in lvItemsXslt_KeyDown", False)
            Me.ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub tsmiRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiRemove.Click
        removeXlstList()
    End Sub

    ''' <summary>
    ''' Walks the selection from the last index down because each removal shrinks SelectedItems;
    ''' going upward would skip rows.
    ''' </summary>
    Private Sub removeXlstList()
        Try
            For i As Integer = Me.lvItemsXslt.SelectedItems.Count - 1 To 0 Step -1
                Me.lvItemsXslt.Items.Remove(Me.lvItemsXslt.SelectedItems(i))
                Me.lvItemsXslt.Refresh()
            Next
        Catch ex As Exception
            Me.ePDMGStandard.myCAD_WriteInLog("Error in removeXlstList", False)
            Me.ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Loads a single selected row into the input fields and puts the row in the add button's Tag,
    ''' switching btnAddXslt_Click to edit mode. With zero or several rows selected nothing happens.
    ''' </summary>
    Private Sub tsmiModif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiModif.Click
        Dim lvItemTmp As ListViewItem

        Try
            If lvItemsXslt.SelectedItems.Count = 1 Then

                lvItemTmp = lvItemsXslt.SelectedItems(0)

                ' Gestion du bouton ajouter/modifier
                Me.btnAddXslt.Text = "Modifier"
                Me.btnAddXslt.Tag = lvItemTmp

                ' The type is set first because its SelectedIndexChanged handler unticks the
                ' new-file box for types 0 and 3; the box is ticked afterwards when the row has an
                ' output name.
                Me.swfcbTypeExport.SelectedIndex = lvItemTmp.Tag
                ' Both class combos receive the class text, and only the one matching the type is
                ' used on save.
                Me.swfcbClassFolder.Text = lvItemTmp.SubItems(1).Text
                Me.swfcbClassArt.Text = lvItemTmp.SubItems(1).Text
                Me.swftxtPathXslt.Text = lvItemTmp.SubItems(2).Text
                Me.swftbNewFile.Text = lvItemTmp.SubItems(3).Text
                If Me.swftbNewFile.Text <> "" Then
                    Me.swfcbNewFile.Checked = True
                End If

            End If

        Catch ex As Exception
            Me.ePDMGStandard.myCAD_WriteInLog("Error in tsmiModif_Click", False)
            Me.ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

    End Sub

    ''' <summary>
    ''' The checkbox title image follows the panel's enabled state, one image for enabled and
    ''' another for disabled.
    ''' </summary>
    Private Sub UserPanel1_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserPanel1.EnabledChanged
        Try
            If Me.UserPanel1.Enabled = True Then
                Me.cbxUseXSLT.BackgroundImage = My.Resources.TitleBlack
            Else
                Me.cbxUseXSLT.BackgroundImage = My.Resources.TitleEnable
            End If

        Catch ex As Exception
            Me.ePDMGStandard.myCAD_WriteInLog("Error in UserPanel1_EnabledChanged", False)
            Me.ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub ucTaskTransformationXSLT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub swfcbClassArt_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbClassArt.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The output file name box is editable only while the new-file checkbox is ticked.
    ''' </summary>
    Private Sub swfcbNewFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbNewFile.CheckedChanged
        Me.swftbNewFile.Enabled = Me.swfcbNewFile.Checked

    End Sub

    ''' <summary>
    ''' Opens the file picker on the current path, with its filter text taken from a lookup key; the
    ''' path box changes only when the user confirms with OK.
    ''' </summary>
    Private Sub swfbSelectXSL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles swfbSelectXSL.Click
        Me.OpenFileDialog.FileName = Me.swftxtPathXslt.Text
        Me.OpenFileDialog.Filter = Me.ePDMGStandard.mcmyCAD.Traduction2("ucTaskGeneral.msg008", "", "", "", "", "", "")
        Me.OpenFileDialog.FilterIndex = 1
        If Me.OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.swftxtPathXslt.Text = Me.OpenFileDialog.FileName
        End If

    End Sub

    ''' <summary>
    ''' The clicked control's Tag is read through late binding and passed on as the help key.
    ''' </summary>
    Private Sub swfpbOptions_Click(sender As Object, e As EventArgs) Handles swfpbOptions.Click
        Me.ePDMGStandard.mcmyCAD.ShowHelp(sender.tag, "", Nothing)
    End Sub

#End Region


End Class
