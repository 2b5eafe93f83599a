Imports TelmeTia.Support.Base
Imports DevExpress.XtraEditors
Imports System.IO

Namespace Support.UI

    ''' <summary>
    ''' Helper class that wires up common edit control event handlers, form help and other form utilities.
    ''' </summary>
    Public NotInheritable Class FormHelper

#Region " Private Members "

        ''' <summary>
        ''' A hook to the form and save button
        ''' </summary>
        Private Structure FormHelperHook
            ''' <summary>
            ''' Invoked after an Escape key cancel so the form can refresh its save button state.
            ''' </summary>
            Friend SaveButtonDirtyEnablerDelegate As MethodInvoker
            ''' <summary>
            ''' The save button to enable when the data changes
            ''' </summary>
            Friend SaveButton As SimpleButton
            ''' <summary>
            ''' The underlying data being modified
            ''' </summary>
            Friend EditableType As EditableDataType
            ''' <summary>
            ''' The form's primary BindingSource component.
            ''' </summary>
            Friend FormBinding As BindingSource
            ''' <summary>
            ''' Delegate handler for IsDirty property change notification. Can be used to enable / disable
            ''' controls that need data to be changed before saving.
            ''' </summary>
            ''' <param name="isDirty">Dirty state boolean</param>
            Friend Sub IsDirtyHandler(ByVal isDirty As Boolean)
                If SaveButton IsNot Nothing Then
                    SaveButton.Enabled = isDirty
                End If
            End Sub
        End Structure

        ''' <summary>
        ''' Hook lookup table
        ''' </summary>
        Private Shared _formHookCache As New Dictionary(Of String, FormHelperHook)

#End Region

#Region " Public Interface "

        ''' <summary>
        ''' Registers the form's binding and save button and wires up the form's edit controls.
        ''' </summary>
        ''' <param name="binding">Form.MainBinding: The (usually) primary form BindingSource instance used by most forms</param>
        ''' <param name="controlList">The edit controls (DevExpress BaseEdit) to wire up.</param>
        ''' <param name="saveButtonDirtyEnablerDelegate">The delegate to the form's level helper which is invoked after an Escape key cancel.</param>
        ''' <param name="saveButton">The form's save button that is enabled when the data changes to permit saving.</param>
        ''' <remarks>
        ''' This method attaches to BaseEdit
        '''  - EditValueChanging: Enables the save button.
        '''  - KeyPress: To capture the Escape key and cancel the pending edit of the binding.
        '''  - Validated / CheckedChanged: Ends the edit of the underlying data.
        '''  - GotFocus: Places the cursor at the end of the text - for text boxes
        ''' </remarks>
        Public Shared Sub SetupForm(ByVal binding As BindingSource, ByVal controlList As List(Of Control), ByVal saveButtonDirtyEnablerDelegate As MethodInvoker, ByRef saveButton As SimpleButton)

            ' The method input parameters cannot be null.
            If binding Is Nothing Then
                Throw New System.ArgumentNullException("binding")
            End If
            ' An empty list is rejected just like Nothing.
            If controlList Is Nothing OrElse controlList.Count = 0 Then
                Throw New System.ArgumentNullException("controlList")
            End If
            If saveButtonDirtyEnablerDelegate Is Nothing Then
                Throw New System.ArgumentNullException("saveButtonDirtyEnablerDelegate")
            End If
            If saveButton Is Nothing Then
                Throw New System.ArgumentNullException("saveButton")
            End If

            Dim instance As FormHelperHook
            ' Every read or write of the shared hook dictionary takes this same lock, including
            ' the event handlers below.
            SyncLock _formHookCache
                If _formHookCache.ContainsKey(saveButton.Parent.Name) Then
                    instance = _formHookCache(saveButton.Parent.Name)
                Else
                    ' FormHelperHook is a structure, so instance is a copy. Changes take effect
                    ' only once it is written back into the dictionary.
                    instance = New FormHelperHook()
                End If
                ' The data source is checked before anything is stored, so a wrong type throws and
                ' leaves the cache unchanged.
                instance.EditableType = TryCast(binding.DataSource, EditableDataType)
                ' Data source of the binding source must be an EditableDataType
                If instance.EditableType Is Nothing Then
                    Throw New ArgumentException("DataSource of BindingSource must be an EditableDataType")
                End If
                instance.FormBinding = binding
                instance.SaveButtonDirtyEnablerDelegate = saveButtonDirtyEnablerDelegate
                instance.SaveButton = saveButton
                ' Hooks are keyed by form name. Two open forms with the same Name share one entry,
                ' and the later call replaces the earlier.
                _formHookCache(saveButton.TopLevelControl.Name) = instance
            End SyncLock

            ' Controls are wired after the hook is stored. A non-BaseEdit in the list throws
            ' partway through, leaving the earlier controls already wired.
            For Each individualControl As Control In controlList
                SetupControl(individualControl)
            Next

            If instance.EditableType IsNot Nothing Then
                ' AddressOf on a structure method binds to a boxed copy of instance. This handler
                ' therefore keeps the save button captured now, even if the cached entry is
                ' replaced later.
                AddHandler instance.EditableType.DirtyChanged, AddressOf instance.IsDirtyHandler
            End If
            ' Calling SetupForm again for the same form adds these handlers a second time.
            AddHandler saveButton.Parent.HandleDestroyed, AddressOf GenericFormHandleDestroyed

        End Sub

        ''' <summary>
        ''' No hook is registered here. Handlers then do nothing unless SetupForm has registered a
        ''' hook under the same top-level form name.
        ''' </summary>
        Public Shared Sub SetupFormControlsOnly(ByVal controlList As List(Of Control))
            ' The method input parameters cannot be null.
            If controlList Is Nothing OrElse controlList.Count = 0 Then
                Throw New ArgumentNullException("controlList")
            End If


            For Each individualControl As Control In controlList
                SetupControl(individualControl)
            Next


        End Sub

        ''' <summary>
        ''' Wires up the event handlers of an individual edit control
        ''' </summary>
        ''' <param name="individualControl">Control to setup key handlers</param>
        Private Shared Sub SetupControl(ByVal individualControl As Control)
            ' For each individual control, only the standard controls are supported.
            If TypeOf individualControl Is BaseEdit Then

                Dim edit As BaseEdit = CType(individualControl, BaseEdit)

                ' A check edit commits on every CheckedChanged and gets no Escape or change
                ' handling. Every other editor gets the full set.
                If TypeOf edit Is CheckEdit Then
                    AddHandler CType(edit, CheckEdit).CheckedChanged, AddressOf GenericEndEdit
                Else
                    AddHandler edit.EditValueChanging, AddressOf GenericEditValueChanging
                    AddHandler edit.KeyPress, AddressOf GenericKeyPress
                    AddHandler edit.Validated, AddressOf GenericEndEdit
                    If TypeOf edit Is TextEdit Then
                        AddHandler edit.GotFocus, AddressOf GenericTextEditGotFocus
                    End If
                End If
            Else
                ' Any control that is not a DevExpress BaseEdit throws ArgumentException.
                Throw New ArgumentException
            End If
        End Sub

        ''' <summary>
        ''' Removes the form's hook when its handle is destroyed
        ''' </summary>
        Private Shared Sub GenericFormHandleDestroyed(ByVal sender As Object, ByVal e As EventArgs)
            Dim senderControl As Control = DirectCast(sender, Control)

            ' A control not yet placed on a form has no TopLevelControl, so the event is ignored.
            If senderControl.TopLevelControl IsNot Nothing Then

                Dim topLevel As String = senderControl.TopLevelControl.Name

                SyncLock _formHookCache
                    If _formHookCache.ContainsKey(topLevel) Then
                        _formHookCache.Remove(topLevel)
                    End If
                End SyncLock
            End If
        End Sub

        ''' <summary>
        ''' Put text cursor at the end of the text
        ''' </summary>
        Private Shared Sub GenericTextEditGotFocus(ByVal sender As Object, ByVal e As EventArgs)
            Dim edit As TextEdit = CType(sender, TextEdit)
            ' Clearing the selection before setting SelectionStart leaves the caret after the last
            ' character rather than selecting the whole text.
            edit.[Select](0, 0)
            edit.SelectionStart = edit.Text.Length
        End Sub

        Private Shared Sub GenericEditValueChanging(ByVal sender As Object, ByVal e As EventArgs)
            Dim senderControl As Control = DirectCast(sender, Control)

            If senderControl.TopLevelControl IsNot Nothing Then

                Dim topLevel As String = senderControl.TopLevelControl.Name
                SyncLock _formHookCache
                    If _formHookCache.ContainsKey(topLevel) Then
                        If _formHookCache(topLevel).SaveButton IsNot Nothing Then
                            ' The save button is enabled as soon as a value starts changing,
                            ' before validation has run.
                            _formHookCache(topLevel).SaveButton.Enabled = True
                        End If
                    End If
                End SyncLock
            End If
        End Sub

        ''' <summary>
        ''' Generic escape key code to allow revert of changes in an entire form
        ''' </summary>
        Private Shared Sub GenericKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            Dim senderControl As Control = DirectCast(sender, Control)

            If senderControl.TopLevelControl IsNot Nothing Then

                Dim topLevel As String = senderControl.TopLevelControl.Name
                SyncLock _formHookCache
                    If _formHookCache.ContainsKey(topLevel) Then
                        ' Escape cancels the pending edit of the whole binding, not just this
                        ' control's.
                        If e.KeyChar = Convert.ToChar(Keys.Escape) Then
                            _formHookCache(topLevel).FormBinding.CancelEdit()
                            Dim senderEdit As TextEdit = TryCast(sender, TextEdit)
                            If senderEdit IsNot Nothing Then
                                senderEdit.SelectionStart = senderEdit.Text.Length
                            Else
                                senderControl.[Select]()
                            End If
                            ' Invoked after CancelEdit so the form can recompute its save button
                            ' from the reverted data.
                            If _formHookCache(topLevel).SaveButtonDirtyEnablerDelegate IsNot Nothing Then
                                _formHookCache(topLevel).SaveButtonDirtyEnablerDelegate.Invoke()
                            End If
                        End If
                    End If
                End SyncLock
            End If
        End Sub

        ''' <summary>
        ''' GenericEndEdit handles both On Validated and On Checked Change
        ''' </summary>
        Private Shared Sub GenericEndEdit(ByVal sender As Object, ByVal e As EventArgs)
            Dim senderControl As Control = DirectCast(sender, Control)

            If senderControl.TopLevelControl IsNot Nothing Then

                Dim topLevel As String = senderControl.TopLevelControl.Name
                SyncLock _formHookCache
                    If _formHookCache.ContainsKey(topLevel) AndAlso _formHookCache(topLevel).EditableType IsNot Nothing Then
                        ' Each validation or check change commits through the EditableDataType.
                        _formHookCache(topLevel).EditableType.EndEdit()
                    End If
                End SyncLock
            End If
        End Sub


        ''' <summary>
        ''' Notify user of failing screen lock and reason
        ''' </summary>
        Public Shared Sub DisplayLockScreenDeniedMessageBox(ByVal denyReason As String)
            ' A Nothing or empty reason is replaced so the message box is never blank.
            If String.IsNullOrEmpty(denyReason) Then
                denyReason = "No deny reason specified, please try again."
            End If
            XtraMessageBox.Show(denyReason,
                            "Locked Screen",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
        End Sub

        ''' <summary>
        ''' Notify user of auto exposer result
        ''' </summary>
        Public Shared Sub DisplayAutoExposedMessageBox()
            XtraMessageBox.Show("The selected item is now exposed to the same Regions & Schools as yourself.", "Expose", MessageBoxButtons.OK)
        End Sub
#End Region

#Region " Help "

        Private Const BASE_HELP_SEARCH_URI_FORMAT As String = "https://helpcenter.example/desktop/en/search?query={0}"

        ''' <summary>
        ''' Applies the standard fixed dialog appearance to a form and routes its help button and F1 key to the online help.
        ''' </summary>
        ''' <param name="form">System.Windows.Forms.Form</param>
        ''' <param name="showInTaskbar">bool: Optional</param>
        Public Shared Sub SetupFormHelp(ByVal form As Form, Optional ByVal showInTaskbar As Boolean = False)
            ' The method input parameters cannot be null.
            If form Is Nothing Then
                Throw New ArgumentNullException("form")
            End If
            form.FormBorderStyle = FormBorderStyle.FixedSingle
            form.ShowIcon = False
            form.ShowInTaskbar = showInTaskbar
            ' Windows Forms shows the help button only when both MinimizeBox and MaximizeBox are
            ' False, so these two lines are required for HelpButton.
            form.MinimizeBox = False
            form.MaximizeBox = False
            form.HelpButton = True
            form.ControlBox = True
            ' Route the help button and F1 key to the online help search.
            AddHandler form.HelpButtonClicked, AddressOf GenericHelpButtonClicked
            AddHandler form.HelpRequested, AddressOf GenericHelpRequested

        End Sub


        ''' <summary>
        ''' Provides a quick implementation point for setup form help 
        ''' </summary>
        ''' <param name="sender">System.Object</param>
        ''' <param name="e">System.ComponentModel.CancelEventArgs</param>
        Private Shared Sub GenericHelpButtonClicked(ByVal sender As Object, ByVal e As ComponentModel.CancelEventArgs)
            Try
                LaunchHelpLinkInternal(sender)
            Catch ex As Exception
                Global.TelmeTia.Support.Forms.ExceptionForm.ShowDialog(CType(sender, Form), ex, "GenericHelpButtonClicked", "Error", String.Empty)
            Finally
                ' Cancel is set in Finally, success or failure, so the form never enters the
                ' default help cursor mode.
                e.Cancel = True
            End Try
        End Sub

        ''' <summary>
        ''' Provides a quick implementation point for setup form help
        ''' </summary>
        ''' <param name="hlpEvent">System.Windows.Forms.HelpEventArgs</param>
        Private Shared Sub GenericHelpRequested(ByVal sender As Object, ByVal hlpEvent As HelpEventArgs)
            Try
                LaunchHelpLinkInternal(sender)
            Catch ex As Exception
                Global.TelmeTia.Support.Forms.ExceptionForm.ShowDialog(CType(sender, Form), ex, "GenericHelpRequested", "Error", String.Empty)
            Finally
                ' Handled is set even on failure, which stops the F1 request from reaching parent
                ' controls.
                hlpEvent.Handled = True
            End Try
        End Sub

        ''' <summary>
        ''' Provides a quick implementation point for setup form help
        ''' </summary>
        ''' <param name="sender">System.Object</param>
        Private Shared Sub LaunchHelpLinkInternal(ByVal sender As Object)

            ' The sender parameters cannot be null.
            If sender Is Nothing Then
                Throw New ArgumentNullException("sender")
            End If
            If Not TypeOf sender Is Control Then
                Throw New ArgumentException("sender is not considered a control", "sender")
            End If

            ' The control's Name is the help search term, so renaming a form changes which help
            ' results open.
            FormHelper.LaunchHelpLink(TryCast(sender, Control).Name)

        End Sub

        Public Shared Sub LaunchHelpLink(formKey As String)

            ' An empty key throws ArgumentNullException as well.
            If String.IsNullOrEmpty(formKey) Then
                Throw New ArgumentNullException(NameOf(formKey))
            End If

            Try

                ' Opens the address in the default browser through the shell. Any failure shows a
                ' warning instead of propagating.
                System.Diagnostics.Process.Start(String.Format(BASE_HELP_SEARCH_URI_FORMAT, formKey))

            Catch ex As Exception
                XtraMessageBox.Show("An unexpected error was encountered while launching the help link.", "Help", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try

        End Sub

#End Region

#Region " Misc Utility Methods "

        ''' <summary>
        ''' Returns the program version as Major.Minor, optionally followed by the build number.
        ''' </summary>
        Public Shared Function GetProgramVersion(ByVal includeBuild As Boolean) As String
            Dim appVersion As Version = My.Application.Info.Version

            ' Only Major and Minor are always shown. Build is appended on request, and Revision is
            ' never included.
            Dim result = String.Format("{0}.{1}", appVersion.Major, appVersion.Minor)
            If includeBuild Then
                result = result & " Build " & appVersion.Build
            End If

            Return result
        End Function

        ''' <summary>
        ''' Helper method to size a form relative to its owner and center it over the owner
        ''' </summary>
        Public Shared Sub CenterSizeableForm(ByVal frm As Form, ByVal desiredBestWidth As Integer)

            '
            ' Size the form appropriately, including only allowing the height to be as large as the main form
            '

            Const sMinWidth As Integer = 800
            Const sMinHeight As Integer = 570
            Dim targetWidth As Integer = sMinWidth
            Dim targetHeight As Integer = sMinHeight
            ' Requires frm.Owner to be set. With a desired width of 1000, an owner 1200 wide gives
            ' 1000, and an owner 900 wide gives 860.
            If frm.Owner.Bounds.Width >= desiredBestWidth Then
                targetWidth = desiredBestWidth
            ElseIf frm.Owner.Bounds.Width - 40 > sMinWidth Then
                targetWidth = frm.Owner.Bounds.Width - 40
            End If
            ' Owners 600 or less in height give 570. An owner 1000 high gives 960, and one 605
            ' high gives 565, which is raised to 570.
            If frm.Owner.Bounds.Height > 600 Then
                targetHeight = frm.Owner.Bounds.Height - 40
                If targetHeight < sMinHeight Then
                    targetHeight = sMinHeight
                End If
            End If
            ' Adjust the form top-left based on the surrounding form.
            frm.Size = New System.Drawing.Size(targetWidth, targetHeight)
            ' Centering reads frm.Bounds after the resize above, so the size must be applied
            ' first.
            Dim targetLeft As Integer = (((frm.Owner.Bounds.Width - frm.Bounds.Width) \ 2) + frm.Owner.Left)
            Dim targetTop As Integer = (((frm.Owner.Bounds.Height - frm.Bounds.Height) \ 2) + frm.Owner.Top)
            frm.Location = New System.Drawing.Point(targetLeft, targetTop)

        End Sub

#End Region

#Region " Attached PDF Viewers "

        Private Shared _pdfViewerHadErrors As Boolean = False

        Private Shared _tempPdfPath As String = String.Empty

        ''' <summary>
        ''' Turn the bytes in the fileBytes parameter into a temp file, which the shell will open
        ''' </summary>
        Public Shared Function OpenPdfViewer(ByVal ownerForm As XtraForm, ByVal fileBytes As Byte()) As Boolean

            ' Returns True only when no PDF viewer could be started or a failed temp file could
            ' not be deleted.
            _pdfViewerHadErrors = False

            If Not _pdfViewerHadErrors Then
                _tempPdfPath = String.Empty
                _tempPdfPath = CreateFileToOpen(fileBytes)
                If _tempPdfPath <> String.Empty Then

                    DisplayPDF()

                End If

            End If

            Return _pdfViewerHadErrors

        End Function

        ''' <summary>
        ''' Create the temp PDF usable by the PDF reader
        ''' </summary>
        ''' <param name="fileData">Bytes</param>
        ''' <returns>path to the pdf file</returns>
        ''' <remarks>An existing temp file is never overwritten; a partly written file is deleted on failure</remarks>
        Private Shared Function CreateFileToOpen(ByVal fileData As Byte()) As String

            Dim result As String = String.Empty
            Dim startupFolder As String = System.Windows.Forms.Application.StartupPath
            Dim tempCount As Integer = 0

            ' Create file name temp file, never re-writing a file that is still open.
            While result = String.Empty

                ' Names run temp0.pdf, temp1.pdf and so on in the startup folder. The first unused
                ' name is taken, and earlier files stay on disk.
                Dim testName As String = String.Format("{0}\temp{1}.pdf", startupFolder, tempCount)

                If Not System.IO.File.Exists(testName) Then

                    result = testName

                End If

                tempCount += 1

            End While

            Try
                ' FileMode.Create with a fresh name. A Nothing fileData fails inside this Try and
                ' is reported as a temp file error.
                Using fs As New FileStream(result, FileMode.Create)
                    fs.Write(fileData, 0, fileData.Length)
                End Using

            Catch ex As Exception
                Dim failedPath As String = result
                result = String.Empty
                XtraMessageBox.Show("Unable to create temp file!", "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                If IO.File.Exists(failedPath) Then
                    Try
                        IO.File.Delete(failedPath)
                    Catch ex2 As Exception
                        _pdfViewerHadErrors = True
                    End Try
                End If

            End Try

            Return result

        End Function

        ''' <summary>
        ''' Display a PDF in default viewer
        ''' </summary>
        Private Shared Sub DisplayPDF()

            Try

                ' UseShellExecute opens the file with the program associated with .pdf, and
                ' ErrorDialog lets the shell show its own error message.
                Dim processCollectionPdf As New ProcessStartInfo With {
                            .FileName = _tempPdfPath,
                            .WindowStyle = ProcessWindowStyle.Normal,
                            .UseShellExecute = True,
                            .ErrorDialog = True
                        }

                Process.Start(processCollectionPdf)

            Catch ex As ComponentModel.Win32Exception
                XtraMessageBox.Show("Unable to find default PDF Reader.", "Default Reader", MessageBoxButtons.OK, MessageBoxIcon.Information)
                _pdfViewerHadErrors = True
            End Try

        End Sub

#End Region

    End Class

End Namespace
