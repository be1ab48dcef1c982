' Edits the default values of an iceberg algorithmic order profile in a dialog. The caller sets
' AOShortName first and then CustomProperties, whose setter runs Initialize to load the controls
' from property slots 0 to 10 and from the saved mode setting. The mode combo box enables or
' disables panels, and those enabled states decide which slots are loaded and later saved. On
' close, FormClosing compares every enabled control with its stored string and writes any
' difference back into the same property objects or the app setting. It then records HasChanges
' and sets DialogResult to Yes, Ignore or the user's answer.
Imports System.Windows.Forms

Imports DaldaRel
Imports DaldaRel.modConstantsAndEnums
Imports DaldaRel.modAlgorithmicOrderHelper

Public Class dlgProfileManager
    Implements ICustomProperties

    ''' <summary>
    ''' Read by Initialize to limit how many digits the instance number may have, so it must be set
    ''' before CustomProperties.
    ''' </summary>
    Private m_AOShortName As String
    ''' <summary>
    ''' Slots hold values as strings: 0 is the maximum quantity, 1 to 3 are size strings, 4 to 8 are
    ''' numbers and 9 to 10 are booleans.
    ''' </summary>
    Private m_CustomProperties As DaldaRel.AlgorithmicOrderProperties = Nothing
    ''' <summary>
    ''' Only ever set to True, by FormClosing when a control differs from its stored value; exposed
    ''' through HasChanges.
    ''' </summary>
    Private m_HasChanges As Boolean = False

    Private Sub dlgProfileManager_FormClosing(ByVal sender As Object, _
                                             ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Cancel and Escape give DialogResult.No, so nothing is written back. The OK button
            ' goes on (its close reason is None under .NET and UserClosing under Mono), and so
            ' does the user's own close, which asks below whether to save.
            If (DialogResult.No = Me.DialogResult) OrElse _
               (DialogResult.OK <> Me.DialogResult AndAlso CloseReason.UserClosing <> e.CloseReason) Then
                Exit Sub
            End If
            ' nudInstance.Maximum, set in Initialize, keeps the value small enough for CByte in
            ' normal use.
            If m_CustomProperties.Instance <> nudInstance.Value Then
                m_CustomProperties.Instance = CByte(nudInstance.Value)
                m_HasChanges = True
            End If
            ' The iceberg mode is kept as an application setting, not in the property object, and
            ' is compared by combo box index.
            Dim savedMode As Integer = modAlgorithmicOrderHelper.GetAoModeSetting
            If cmbIcebergMode.SelectedIndex <> savedMode Then
                modAlgorithmicOrderHelper.UpdateAppSettings(CONFIG_AO_MODE, CStr(cmbIcebergMode.SelectedIndex))
                m_HasChanges = True
            End If

            Dim curAoProperty = m_CustomProperties.AlgoOrderProperty(0)
            ' The stored string is parsed as an integer before comparing, so a text such as "05"
            ' against a control value of 5 counts as unchanged.
            If nudIcebergMaxQuantity.Value <> CInt(curAoProperty.DefValue) Then
                curAoProperty.DefValue = CStr(nudIcebergMaxQuantity.Value)
                m_HasChanges = True
            End If
            If pnlSmartIceberg.Enabled Then
                ' The count and its percent flag go into one string, the same form that
                ' AlgorithmicOrderContractsCount parses in Initialize. Slots of disabled panels
                ' keep their stored strings untouched.
                Dim smartIcebergQty As String = modAlgorithmicOrderHelper.GetContractsCountString(CUInt(nudIcebergSize.Value), cbPercent_Size.Checked)
                curAoProperty = m_CustomProperties.AlgoOrderProperty(1)
                If curAoProperty.DefValue <> smartIcebergQty Then
                    curAoProperty.DefValue = smartIcebergQty
                    m_HasChanges = True
                End If
            End If
            If pnlRandomIceberg.Enabled Then
                Dim randomIcebergMinQty As String = _
                           modAlgorithmicOrderHelper.GetContractsCountString(CUInt(nudIcebergMinSize.Value), cbPercent_MinSize.Checked)
                curAoProperty = m_CustomProperties.AlgoOrderProperty(2)
                If curAoProperty.DefValue <> randomIcebergMinQty Then
                    curAoProperty.DefValue = randomIcebergMinQty
                    m_HasChanges = True
                End If


                curAoProperty = m_CustomProperties.AlgoOrderProperty(3)
                Dim randomIcebergMaxQty As String = _
                           modAlgorithmicOrderHelper.GetContractsCountString(CUInt(nudIcebergMaxSize.Value), cbPercent_MaxSize.Checked)
                If curAoProperty.DefValue <> randomIcebergMaxQty Then
                    curAoProperty.DefValue = randomIcebergMaxQty
                    m_HasChanges = True
                End If
            End If

            If pnlSmartRandomIceberg.Enabled Then
                curAoProperty = m_CustomProperties.AlgoOrderProperty(4)
                ' Stored numbers are compared as Double, so only a real change in value, not in
                ' formatting, marks the profile as changed.
                If (nudDistanceFromMarket.Value <> CDbl(curAoProperty.DefValue)) Then
                    curAoProperty.DefValue = CStr(nudDistanceFromMarket.Value)
                    m_HasChanges = True
                End If
                curAoProperty = m_CustomProperties.AlgoOrderProperty(5)
                If (nudReleaseTime.Value <> CDbl(curAoProperty.DefValue)) Then
                    curAoProperty.DefValue = CStr(nudReleaseTime.Value)
                    m_HasChanges = True
                End If
                curAoProperty = m_CustomProperties.AlgoOrderProperty(6)
                If (nudPayupTime.Value <> CDbl(curAoProperty.DefValue)) Then
                    curAoProperty.DefValue = CStr(nudPayupTime.Value)
                    m_HasChanges = True
                End If
                curAoProperty = m_CustomProperties.AlgoOrderProperty(7)
                If (nudPayupDistance.Value <> CDbl(curAoProperty.DefValue)) Then
                    curAoProperty.DefValue = CStr(nudPayupDistance.Value)
                    m_HasChanges = True
                End If
                curAoProperty = m_CustomProperties.AlgoOrderProperty(8)
                If (nudPercentage.Value <> CDbl(curAoProperty.DefValue)) Then
                    curAoProperty.DefValue = CStr(nudPercentage.Value)
                    m_HasChanges = True
                End If
            End If

            ' The two check boxes are enabled only for modes 0 and 1, so other modes leave slots 9
            ' and 10 as they were.
            If cbUseFixedPrice.Enabled Then
                curAoProperty = m_CustomProperties.AlgoOrderProperty(9)
                If cbUseFixedPrice.Checked <> CBool(curAoProperty.DefValue) Then
                    curAoProperty.DefValue = CStr(cbUseFixedPrice.Checked)
                    m_HasChanges = True
                End If
            End If

            If (cbRespectPriceChanges.Enabled) Then
                curAoProperty = m_CustomProperties.AlgoOrderProperty(10)
                If cbRespectPriceChanges.Checked <> CBool(curAoProperty.DefValue) Then
                    curAoProperty.DefValue = CStr(cbRespectPriceChanges.Checked)
                    m_HasChanges = True
                End If
            End If

            ' The prompt appears only for a user close that did not come from OK and has something
            ' to save; the Yes or No answer becomes the DialogResult.
            If m_HasChanges AndAlso _
               (CloseReason.UserClosing = e.CloseReason) AndAlso _
               (Not e.Cancel) AndAlso _
               (Windows.Forms.DialogResult.OK <> Me.DialogResult) Then
                Me.DialogResult = _
                    MessageBox.Show("Do you want to save properties before closing?" _
                                    , Me.Name, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                ' Leaving here keeps the prompt's answer instead of replacing it with Yes or
                ' Ignore below.
                Exit Sub
            End If

            ' Yes tells the caller there are changes to keep; Ignore means nothing differed.
            Me.DialogResult = modAlgorithmicOrderHelper.TypedIIf(Of DialogResult)(m_HasChanges, _
                                                                                  Windows.Forms.DialogResult.Yes, _
                                                                                  Windows.Forms.DialogResult.Ignore)
            Return
        Catch ex As Exception
            ' Errors are logged, and the form still closes with whatever DialogResult was set
            ' before the exception.
            frmMain.ProcessMessage(ex.Message, eLogLevel.llError)
        End Try
    End Sub


    ''' <summary>
    ''' Index 0 enables only the smart panel, index 1 only the random panel, and index 2 or higher
    ''' the random and smart random panels. The check boxes stay on for indexes below 2. For
    ''' example, index 2 enables pnlRandomIceberg and pnlSmartRandomIceberg and disables both check
    ''' boxes.
    ''' </summary>
    Private Sub cmbIcebergMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbIcebergMode.SelectedIndexChanged
        Try
            pnlSmartIceberg.Enabled = (0 = cmbIcebergMode.SelectedIndex)
            pnlRandomIceberg.Enabled = (0 < cmbIcebergMode.SelectedIndex)
            pnlSmartRandomIceberg.Enabled = (1 < cmbIcebergMode.SelectedIndex)
            cbUseFixedPrice.Enabled = (2 > cmbIcebergMode.SelectedIndex)
            cbRespectPriceChanges.Enabled = (2 > cmbIcebergMode.SelectedIndex)
        Catch ex As Exception
            frmMain.ProcessMessage(ex.Message, eLogLevel.llError)
        End Try
    End Sub

    ''' <summary>
    ''' The same control holds a contract count or a percentage, so its upper limit follows the
    ''' check box. NumericUpDown pulls a larger Value down to the new Maximum.
    ''' </summary>
    Private Sub cbPercent_Size_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPercent_Size.CheckedChanged
        Try
            nudIcebergSize.Maximum = _
                modAlgorithmicOrderHelper.TypedIIf(Of Decimal)(cbPercent_Size.Checked, MAX_SIZE_PERCENT, MAX_SIZE_CONTRACTS)
        Catch ex As Exception
            frmMain.ProcessMessage(ex.Message, eLogLevel.llError)
        End Try
    End Sub

    Private Sub cbPercent_MinSize_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPercent_MinSize.CheckedChanged
        Try
            nudIcebergMinSize.Maximum = _
                modAlgorithmicOrderHelper.TypedIIf(Of Decimal)(cbPercent_MinSize.Checked, MAX_SIZE_PERCENT, MAX_SIZE_CONTRACTS)
        Catch ex As Exception
            frmMain.ProcessMessage(ex.Message, eLogLevel.llError)
        End Try
    End Sub

    ''' <summary>
    ''' Raising the minimum of the max-size control keeps the random maximum from going below the
    ''' random minimum; NumericUpDown pushes a lower max value up to match.
    ''' </summary>
    Private Sub nudIcebergMinSize_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudIcebergMinSize.ValueChanged
        Try
            nudIcebergMaxSize.Minimum = nudIcebergMinSize.Value
        Catch ex As Exception
            frmMain.ProcessMessage(ex.Message, eLogLevel.llError)
        End Try
    End Sub

    Private Sub cbPercent_MaxSize_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPercent_MaxSize.CheckedChanged
        Try
            nudIcebergMaxSize.Maximum = _
                modAlgorithmicOrderHelper.TypedIIf(Of Decimal)(cbPercent_MaxSize.Checked, MAX_SIZE_PERCENT, MAX_SIZE_CONTRACTS)
        Catch ex As Exception
            frmMain.ProcessMessage(ex.Message, eLogLevel.llError)
        End Try
    End Sub

    Private Sub Initialize()
        Try
            ' Without properties there is nothing to load, so the dialog closes right away.
            If (m_CustomProperties Is Nothing) Then
                frmMain.ProcessMessage("There are no properties.", eLogLevel.llError)
                Me.Close()
                Exit Sub
            End If
            With nudInstance
                ' The instance number is appended to the short name, and together they must fit in
                ' AO_ABBREVIATION_MAX_LENGTH characters. For example, if the short name had 4
                ' characters and the limit were 6, Maximum would be 10^2 - 1 = 99.
                .Enabled = (m_AOShortName.Length + CStr(m_CustomProperties.Instance).Length) <= AO_ABBREVIATION_MAX_LENGTH
                .Maximum = CDec(Math.Pow(10, AO_ABBREVIATION_MAX_LENGTH - m_AOShortName.Length) - 1)
                ' Maximum is set before Value because NumericUpDown throws when Value falls
                ' outside its range; such an exception ends up in the catch below.
                .Value = CDec(m_CustomProperties.Instance)
            End With


            Dim curAoProperty As AlgorithmicOrderProperty
            With Me.cmbIcebergMode
                .Items.Clear()
                ' The item order follows the enum's declaration order, and those indexes are the
                ' ones used by the mode handler and the saved setting.
                For Each strIceberg As String In System.Enum.GetNames(GetType(ICBG_AlgorithmicOrder.eIcebergType))
                    .Items.Add(strIceberg.Replace(UNDERSCORE, Space(1)))
                Next
                ' After Items.Clear the index is -1, so setting the saved mode raises
                ' SelectedIndexChanged and enables the panels before the checks below read them.
                .SelectedIndex = modAlgorithmicOrderHelper.GetAoModeSetting()
            End With
            curAoProperty = m_CustomProperties.AlgoOrderProperty(0)
            nudIcebergMaxQuantity.Value = CInt(curAoProperty.DefValue)

            If pnlSmartIceberg.Enabled Then
                curAoProperty = m_CustomProperties.AlgoOrderProperty(1)
                ' The stored string is split into a numeric value and a type that says whether it
                ' is a contract count or a percentage.
                Dim curContractsCount As New modAlgorithmicOrderHelper.AlgorithmicOrderContractsCount(curAoProperty.DefValue)
                nudIcebergSize.Value = CDec(curContractsCount.Value)
                ' Setting Checked raises the CheckedChanged handler that resets Maximum, after
                ' Value has already been assigned.
                cbPercent_Size.Checked = (eAlgorithmicOrderContractsCountType.aocctPercent = curContractsCount.Type)
            End If
            If pnlRandomIceberg.Enabled Then
                curAoProperty = m_CustomProperties.AlgoOrderProperty(2)
                Dim curContractsCount As New modAlgorithmicOrderHelper.AlgorithmicOrderContractsCount(curAoProperty.DefValue)
                ' This assignment raises nudIcebergMinSize_ValueChanged, which raises the max-size
                ' control's Minimum before its own value is loaded.
                nudIcebergMinSize.Value = CDec(curContractsCount.Value)
                cbPercent_MinSize.Checked = (eAlgorithmicOrderContractsCountType.aocctPercent = curContractsCount.Type)

                curAoProperty = m_CustomProperties.AlgoOrderProperty(3)
                curContractsCount = New modAlgorithmicOrderHelper.AlgorithmicOrderContractsCount(curAoProperty.DefValue)
                nudIcebergMaxSize.Value = CDec(curContractsCount.Value)
                cbPercent_MaxSize.Checked = (eAlgorithmicOrderContractsCountType.aocctPercent = curContractsCount.Type)
            End If

            If pnlSmartRandomIceberg.Enabled Then
                curAoProperty = m_CustomProperties.AlgoOrderProperty(4)
                nudDistanceFromMarket.Value = CDec(curAoProperty.DefValue)
                curAoProperty = m_CustomProperties.AlgoOrderProperty(5)
                nudReleaseTime.Value = CDec(curAoProperty.DefValue)
                curAoProperty = m_CustomProperties.AlgoOrderProperty(6)
                nudPayupTime.Value = CDec(curAoProperty.DefValue)
                curAoProperty = m_CustomProperties.AlgoOrderProperty(7)
                nudPayupDistance.Value = CDec(curAoProperty.DefValue)
                curAoProperty = m_CustomProperties.AlgoOrderProperty(8)
                nudPercentage.Value = CDec(curAoProperty.DefValue)
            End If

            ' Enabled here reflects the mode just selected above, so these loads match the saves
            ' done in FormClosing.
            If cbUseFixedPrice.Enabled Then
                curAoProperty = m_CustomProperties.AlgoOrderProperty(9)
                cbUseFixedPrice.Checked = CBool(curAoProperty.DefValue)
            End If

            If cbRespectPriceChanges.Enabled Then
                curAoProperty = m_CustomProperties.AlgoOrderProperty(10)
                cbRespectPriceChanges.Checked = CBool(curAoProperty.DefValue)
            End If
        Catch ex As Exception
            frmMain.ProcessMessage(ex.Message, eLogLevel.llError)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a combo box with the given strings and selects the first one; a Nothing combo box is
    ''' skipped. With an empty array, setting SelectedIndex to 0 would throw.
    ''' </summary>
    Private Sub InitCombobox(ByRef curCombobox As Windows.Forms.ComboBox, ByVal curValues() As String)
        If Not (curCombobox Is Nothing) Then
            With curCombobox
                .Items.Clear()
                For Each curValue As String In curValues
                    .Items.Add(curValue)
                Next
                .SelectedIndex = 0
            End With
        End If
    End Sub


    ''' <summary>
    ''' Write-only; Initialize reads its length, so it must be assigned before CustomProperties.
    ''' </summary>
    Public WriteOnly Property AOShortName As String Implements DaldaRel.ICustomProperties.AOShortName
        Set(value As String)
            m_AOShortName = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning this property reloads every control from the new properties, and the same object
    ''' is edited in place when the dialog closes.
    ''' </summary>
    Public Property CustomProperties As DaldaRel.AlgorithmicOrderProperties Implements DaldaRel.ICustomProperties.CustomProperties
        Get
            Return m_CustomProperties
        End Get
        Set(value As DaldaRel.AlgorithmicOrderProperties)
            m_CustomProperties = value
            Initialize()
        End Set
    End Property

    ''' <summary>
    ''' True once FormClosing has written at least one change into the properties or the mode
    ''' setting.
    ''' </summary>
    Public ReadOnly Property HasChanges As Boolean Implements DaldaRel.ICustomProperties.HasChanges
        Get
            Return m_HasChanges
        End Get
    End Property
End Class
