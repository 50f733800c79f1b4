' Runs the controller's file operations: new, open, insert, import, save, save-as, save-object,
' export and script execution. Each one picks a file, either through a Windows Forms dialog or
' from the given path, classifies it with OblanorGetFileType and calls the matching Oblanor engine
' function. Every operation wraps the engine call the same way: wait cursor and EnableCommandLog
' before it, then DisableCommandLog, an UpdateUI event, the default cursor and an "after" event
' with the file name and success flag. The Set... methods store scale factors, tolerances, export
' filter, DXF flag and image size in member fields that later imports and exports read, so they
' must be called before the operation they should affect. Cancelling a dialog returns True, so
' False comes only from a refused ManageModified check, an unsupported file type or a failed
' engine call.
Imports System.IO
Imports OblanorBaseLib.Func
Imports OblanorInterface

Partial Public Class Controller

    Public Event AddInputBoxCombo As AddInputBoxComboEventHandler
    ''' <summary>
    ''' New, open, insert, import and script execution raise this with True; saves and exports raise
    ''' it with False.
    ''' </summary>
    Public Event UpdateUI As UpdateUIEventHandler
    Public Event OutputInfo As OutputInfoEventHandler

    Public Sub SetScene(ByRef scene As Scene)
        m_Scene = scene
    End Sub

    ''' <summary>
    ''' Clamps the tolerance to at least 0.001, so 0 or a negative value becomes 0.001 while 0.01 is
    ''' kept unchanged.
    ''' </summary>
    Public Sub SetSurfTmTolerance(ByVal dStmEps As Double)
        m_dStmEps = Math.Max(dStmEps, 0.001)
    End Sub

    ''' <summary>
    ''' Uses the same 0.001 floor as the surface tolerance. The stored value is passed as the
    ''' tolerance argument to every OblanorAdvancedImport call in InsertProject and ImportProject.
    ''' </summary>
    Public Sub SetAdvImpTolerance(ByVal dAdvImpEps As Double)
        m_dAdvImpEps = Math.Max(dAdvImpEps, 0.001)
    End Sub

    ''' <summary>
    ''' Replaces the current project with an empty one. It stops with False, touching nothing, when
    ''' ManageModified returns False. The result is the OblanorNewFile outcome, which is also
    ''' reported through OnNewProject.
    ''' </summary>
    Public Function NewProject(Optional ByVal bCreatePart As Boolean = False) As Boolean
        If Not ManageModified() Then
            Return False
        End If
        ResetStatus(False)
        Cursor.Current = Cursors.WaitCursor
        EnableCommandLog()
        Dim bOk As Boolean = OblanorNewFile()
        ' With bCreatePart, a group is created under ROOT and a second group inside it. Both are
        ' made the current part and layer only when neither id is NULL.
        If bOk And bCreatePart Then
            Dim nPartId As Integer = OblanorCreateGroup(GDB_ID.ROOT)
            Dim nLayerId As Integer = OblanorCreateGroup(nPartId)
            If nPartId <> GDB_ID.NULL And nLayerId <> GDB_ID.NULL Then
                OblanorSetCurrPartLayer(nPartId, nLayerId)
            End If
            ' Runs whenever the new file succeeded and bCreatePart is set, even if the part or
            ' layer could not be created. The fresh project therefore starts unmodified.
            OblanorResetModified()
        End If
        DisableCommandLog()
        RaiseEvent OnNewProject(Me, bOk)
        RaiseEvent UpdateUI(Me, True)
        Cursor.Current = Cursors.Default
        Return bOk
    End Function

    ''' <summary>
    ''' When bWithDlg is False, sDir is used directly as the file path. Otherwise it only sets the
    ''' dialog's starting directory and the chosen file replaces it.
    ''' </summary>
    Public Function OpenProject(Optional ByVal sDir As String = "", Optional ByVal bWithDlg As Boolean = True) As Boolean
        If Not ManageModified() Then
            Return False
        End If
        ResetStatus(False)
        Dim sFile As String = sDir
        If bWithDlg Then
            Dim openFileDialog As New OpenFileDialog()
            openFileDialog.Title = "Open"
            openFileDialog.Filter = "New geometry FenmeVio(*.nge)|*.nge|New font FenmeVio(*.nfe)|*.nfe|All Files (*.*)|*.*"
            openFileDialog.FilterIndex = 1
            openFileDialog.InitialDirectory = sDir
            If openFileDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                ' Cancelling returns True after ResetStatus has already run, and no opening events
                ' are raised.
                Return True
            End If
            sFile = openFileDialog.FileName
        End If
        ' OnOpeningProject is raised only once a file is known, so handlers never see a cancelled
        ' open.
        RaiseEvent OnOpeningProject(Me)
        Cursor.Current = Cursors.WaitCursor
        EnableCommandLog()
        Dim bOk As Boolean = OblanorOpenFile(sFile)
        DisableCommandLog()
        RaiseEvent OnOpenProject(Me, sFile, bOk)
        RaiseEvent UpdateUI(Me, True)
        Cursor.Current = Cursors.Default
        Return bOk
    End Function

    ''' <summary>
    ''' Adds a file's content to the current project. Unlike OpenProject and ImportProject, it
    ''' neither calls ManageModified nor starts a new file with OblanorNewFile.
    ''' </summary>
    Public Function InsertProject(Optional ByVal sDir As String = "", Optional ByVal bWithDlg As Boolean = True) As Boolean
        Dim sFile As String = sDir
        ResetStatus(False)
        If bWithDlg Then
            Dim openFileDialog As New OpenFileDialog()
            openFileDialog.Title = "Insert"
            openFileDialog.Filter = "New geometry FenmeVio(*.nge)|*.nge|Drawing Exchange Fmt(*.dxf)|*.dxf|Stereolithography (*.stl)|*.stl|Object file format (*.off)|*.off|Polygon file format (*.ply)|*.ply|3D Manufacturing format (*.3mf)|*.3mf|Rhino format (*.3dm)|*.3dm|Images (*.png;*.jpg;*.jpeg;*.bmp)|*.png;*.jpg;*.jpeg;*.bmp|New font FenmeVio(*.nfe)|*.nfe|All Files (*.*)|*.*"
            openFileDialog.FilterIndex = 1
            openFileDialog.InitialDirectory = sDir
            If openFileDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                Return True
            End If
            sFile = openFileDialog.FileName
        End If
        ' The engine's type code picks the branch below. Any type not listed, including
        ' unrecognised ones, goes to OblanorInsertFile.
        Dim nType As Integer = OblanorGetFileType(sFile)
        Dim nExportType As Integer = 0
        ' nExportType starts at 0 and is passed to the event before OblanorAdvancedImport reads
        ' it.
        RaiseEvent OnInsertingProject(Me, nType, nExportType)
        Dim bOk As Boolean = False
        Cursor.Current = Cursors.WaitCursor
        EnableCommandLog()
        Select Case nType
            Case FT.DXF
                bOk = OblanorImportDxf(sFile, m_dDxfScale)
            Case FT.STL
                bOk = OblanorImportStl(sFile, m_dStlScale)
            Case FT.OFF
                bOk = OblanorImportOff(sFile, m_dOffScale)
            Case FT.PLY
                bOk = OblanorImportPly(sFile, m_dPlyScale)
            Case FT.IMG
                bOk = ImportPicture(sFile, m_dImgScale)
            Case FT._3MF
                ' The 3MF branch passes a fixed 0 here, while ImportProject passes the nExportType
                ' value from the event.
                bOk = OblanorImport3MF(sFile, 0)
            Case FT._3DM
                bOk = OblanorImport3dm(sFile)
            Case FT.IGES, FT.STEP_, FT.ACIS, FT.PARASOLID, FT.JT, FT.OBJ, FT.VRML
                ' When advanced import is disabled, bOk stays False and nothing is read. The
                ' closing events and UpdateUI are still raised.
                If OblanorAdvancedImportIsEnabled() Then
                    bOk = OblanorAdvancedImport(sFile, m_dAdvImpEps, nExportType)
                End If
            Case Else
                bOk = OblanorInsertFile(sFile)
        End Select
        ' If the insert left no current layer, the current part and layer are reset so later
        ' commands have a valid target.
        If GetCurrLayer() = GDB_ID.NULL Then
            OblanorResetCurrPartLayer()
        End If
        DisableCommandLog()
        RaiseEvent OnInsertedProject(Me, sFile, bOk)
        RaiseEvent UpdateUI(Me, True)
        Cursor.Current = Cursors.Default
        Return bOk
    End Function

    ''' <summary>
    ''' Saves in place only when a current file name exists and the engine classifies it as NGE. For
    ''' example, an unsaved project or one opened from an NFE file goes through SaveAsProject and
    ''' its dialog instead.
    ''' </summary>
    Public Function SaveProject(Optional ByVal nType As NGE = NGE.CMPTEXT) As Boolean
        ' recupero il nome corrente
        Dim sFile As String = GetCurrFile()
        ' se file non valido allora salvataggio con dialogo
        If (String.IsNullOrWhiteSpace(sFile) Or OblanorGetFileType(sFile) <> FT.NGE) Then
            Return SaveAsProject(sFile, nType)
        End If
        ' altrimenti salvataggio diretto
        ResetStatus(False)
        RaiseEvent OnSavingProject(Me, sFile)
        Cursor.Current = Cursors.WaitCursor
        EnableCommandLog()
        Dim bOk As Boolean = OblanorSaveFile(sFile, nType)
        DisableCommandLog()
        RaiseEvent UpdateUI(Me, False)
        Cursor.Current = Cursors.Default
        RaiseEvent OnSavedProject(Me, sFile, bOk)
        Return bOk
    End Function

    ''' <summary>
    ''' Builds a default name before showing the dialog. A blank name gives "New.nge". A path with
    ''' an empty base name, such as "C:\work\.nge", becomes "C:\work\New.nge". Any other name keeps
    ''' its base and gets the nge extension, so "part.dxf" becomes "part.nge".
    ''' </summary>
    Public Function SaveAsProject(Optional ByVal sFile As String = "", Optional ByVal nType As NGE = NGE.CMPTEXT) As Boolean
        ResetStatus(False)
        If String.IsNullOrWhiteSpace(sFile) Then
            sFile = "New.nge"
        ElseIf String.IsNullOrWhiteSpace(System.IO.Path.GetFileNameWithoutExtension(sFile)) Then
            Dim sDir As String = System.IO.Path.GetDirectoryName(sFile)
            If String.IsNullOrWhiteSpace(sDir) Then
                sFile = "New.nge"
            Else
                sFile = System.IO.Path.Combine(sDir, "New.nge")
            End If
        Else
            sFile = System.IO.Path.ChangeExtension(sFile, "nge")
        End If
        ' InitialDirectory comes from the proposed name. For a bare "New.nge", GetDirectoryName
        ' yields an empty string and the dialog chooses its own start folder.
        Dim saveFileDialog As New SaveFileDialog()
        saveFileDialog.Title = "Save"
        saveFileDialog.Filter = "New geometry FenmeVio(*.nge)|*.nge"
        saveFileDialog.FileName = sFile
        saveFileDialog.InitialDirectory = System.IO.Path.GetDirectoryName(sFile)
        If saveFileDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
            Return True
        End If
        sFile = saveFileDialog.FileName
        RaiseEvent OnSavingProject(Me, sFile)
        Cursor.Current = Cursors.WaitCursor
        EnableCommandLog()
        Dim bOk As Boolean = OblanorSaveFile(sFile, nType)
        DisableCommandLog()
        RaiseEvent UpdateUI(Me, False)
        Cursor.Current = Cursors.Default
        RaiseEvent OnSavedProject(Me, sFile, bOk)
        Return bOk
    End Function

    ''' <summary>
    ''' Saves a single object, identified by nId, to its own NGE file through OblanorSaveObjToFile.
    ''' The dialog is always shown, and sDir only seeds its name and folder.
    ''' </summary>
    Public Function SaveObject(ByVal nId As Integer, Optional ByVal sDir As String = "", Optional ByVal nType As NGE = NGE.CMPTEXT) As Boolean
        ResetStatus(False)
        Dim sName As String = String.Empty
        ' When the object has no name, one is built from its kind plus its id. For id 42: a part
        ' gives "Part42", a layer "Layer42", another group "Group42", type NONE "Unknown42", and
        ' any other type its title followed by 42.
        If Not OblanorGetName(nId, sName) Then
            Dim nObjType As Integer = OblanorGetType(nId)
            Select Case nObjType
                Case GDB_TY.GROUP
                    If OblanorIsPart(nId) Then
                        sName = "Part" & nId.ToString()
                    ElseIf OblanorIsLayer(nId) Then
                        sName = "Layer" & nId.ToString()
                    Else
                        sName = "Group" & nId.ToString()
                    End If
                Case GDB_TY.NONE
                    sName = "Unknown" & nId.ToString()
                Case Else
                    Dim sTitle As String = String.Empty
                    OblanorGetTitle(nId, sTitle)
                    sName = sTitle & nId.ToString()
            End Select
        End If
        Dim sFile As String
        If String.IsNullOrWhiteSpace(sDir) Then
            sFile = sName
        Else
            ' Trailing backslashes are trimmed before one is added, so sDir "C:\out\\" with name
            ' "Part42" gives "C:\out\Part42".
            sFile = sDir.TrimEnd("\"c) & "\" & sName
        End If

        Dim saveFileDialog As New SaveFileDialog()
        saveFileDialog.Title = "Save Object"
        saveFileDialog.Filter = "New geometry FenmeVio(*.nge)|*.nge"
        saveFileDialog.FileName = sFile
        saveFileDialog.InitialDirectory = sDir.TrimEnd("\"c)
        If saveFileDialog.ShowDialog() <> DialogResult.OK Then
            Return True
        End If
        sFile = saveFileDialog.FileName
        RaiseEvent OnSavingObject(Me, sFile)
        Cursor.Current = Cursors.WaitCursor
        EnableCommandLog()
        Dim bOk As Boolean = OblanorSaveObjToFile(nId, sFile, nType)
        DisableCommandLog()
        RaiseEvent UpdateUI(Me, False)
        Cursor.Current = Cursors.Default
        RaiseEvent OnSavedObject(Me, sFile, bOk)
        Return bOk
    End Function

    ''' <summary>
    ''' Clears the current project and fills it from a foreign format. It follows the same
    ''' ManageModified gate as OpenProject, but here the format must be one of the importable types.
    ''' </summary>
    Public Function ImportProject(Optional ByVal sDir As String = "", Optional ByVal bWithDlg As Boolean = True) As Boolean
        If Not ManageModified() Then
            Return False
        End If
        ResetStatus(False)
        Dim sFile As String = sDir
        If bWithDlg Then
            Dim sAdvImpDescr As String = ""
            Dim sAdvImpExten As String = ""
            Dim nSpecIndx As Integer = 0
            If OblanorAdvancedImportIsEnabled() Then
                sAdvImpDescr = "|Iges files (*.igs;*.iges)|*.igs;*.iges" _
                             & "|Step files (*.stp;*.step)|*.stp;*.step" _
                             & "|ACIS files (*.sat)|*.sat" _
                             & "|Parasolid files (*.x_t;*.x_b)|*.x_t;*.x_b" _
                             & "|JT files (*.jt)|*.jt" _
                             & "|OBJ (*.obj)|*.obj" _
                             & "|VRML files (*.wrl;*.wrz)|*.wrl;*.wrz"
                sAdvImpExten = ";*.igs;*.iges;*.stp;*.step;*.sat;*.x_t;*.x_b;*.jt;*.obj;*.wrl;*.wrz"
                ' The seven advanced-import filters are inserted before "Imported Files", which
                ' shifts that entry's 1-based position by seven.
                nSpecIndx = 7
            End If
            Dim openFileDialog As New OpenFileDialog()
            openFileDialog.Title = "Import"
            openFileDialog.Filter = "AutoCAD drawing exchange (*.dxf)|*.dxf" _
                                  & "|Stereolithography (*.stl)|*.stl" _
                                  & "|Object file format (*.off)|*.off" _
                                  & "|Polygon file format (*.ply)|*.ply" _
                                  & "|3D Manufacturing format (*.3mf)|*.3mf" _
                                  & "|Rhino format (*.3dm)|*.3dm" _
                                  & "|Building parts (*.btl;*.btlx)|*.btl;*.btlx" _
                                  & "|G-code files (*.cnc;*.xpi;*.mpf;*.iso;*.eia)|*.cnc;*.xpi;*.mpf;*.iso;*.eia" _
                                  & "|Points (*.pnt;*.xyz)|*.pnt;*.xyz" _
                                  & "|Images (*.png;*.jpg;*.jpeg;*.bmp)|*.png;*.jpg;*.jpeg;*.bmp" _
                                  & "|Cms drawings (*.hed;*.ent;*.ens)|*.hed;*.ent;*.ens" _
                                  & sAdvImpDescr _
                                  & "|Imported Files (*.*)|*.dxf;*.stl;*.off;*.ply;*.3mf;*.3dm;*.btl;*.btlx;*.cnc;*.xpi;*.mpf;*.iso;*.eia;*.pnt;*.xyz;*.png;*.jpg;*.jpeg;*.bmp;*.hed;*.ent;*.ens" _
                                  & sAdvImpExten _
                                  & "|All Files (*.*)|*.*"
            ' FilterIndex is 1-based. Without advanced import, the eleven format entries come
            ' first, so 12 selects "Imported Files". With it enabled, 12 + 7 = 19 selects the same
            ' entry after the seven inserted filters.
            openFileDialog.FilterIndex = 12 + nSpecIndx
            openFileDialog.InitialDirectory = sDir
            If openFileDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                Return True
            End If
            sFile = openFileDialog.FileName
        End If
        ' se sconosciuto file vuoto
        Dim nType As Integer = OblanorGetFileType(sFile)
        ' Lists every type the Select Case below can handle. Any other type, NGE included, is
        ' turned into FT.NULL and rejected.
        Dim bFormatOk As Boolean = nType = FT.BTL _
                                 Or nType = FT.BTLX _
                                 Or nType = FT.CNC _
                                 Or nType = FT.CSF _
                                 Or nType = FT.DXF _
                                 Or nType = FT.IMG _
                                 Or nType = FT.PNT _
                                 Or nType = FT.STL _
                                 Or nType = FT.OFF _
                                 Or nType = FT.PLY _
                                 Or nType = FT._3MF _
                                 Or nType = FT._3DM _
                                 Or nType = FT.IGES _
                                 Or nType = FT.STEP_ _
                                 Or nType = FT.ACIS _
                                 Or nType = FT.PARASOLID _
                                 Or nType = FT.JT _
                                 Or nType = FT.OBJ _
                                 Or nType = FT.VRML
        If Not bFormatOk Then
            nType = FT.NULL
        End If
        Dim nExportType As Integer = 0
        RaiseEvent OnImportingProject(Me, nType, nExportType)
        ' An unsupported type is still reported to OnImportingProject as FT.NULL. The
        ' method then returns before OblanorNewFile, so the current project is left as it was.
        If Not bFormatOk Then
            Return False
        End If
        Cursor.Current = Cursors.WaitCursor
        EnableCommandLog()
        ' The new empty file is created first, and AndAlso skips the import entirely when
        ' OblanorNewFile fails.
        Dim bOk As Boolean = OblanorNewFile()
        Select Case nType
            Case FT.BTL
                ' BTL, BTLX, CNC, PNT, 3MF and the advanced formats receive nExportType as set by
                ' OnImportingProject handlers. DXF, image, STL, OFF and PLY use the stored scale
                ' factors instead.
                bOk = bOk AndAlso OblanorImportBtl(sFile, nExportType)
            Case FT.BTLX
                bOk = bOk AndAlso OblanorImportBtlx(sFile, nExportType)
            Case FT.CNC
                bOk = bOk AndAlso OblanorImportCnc(sFile, nExportType)
            Case FT.CSF
                bOk = bOk AndAlso OblanorImportCsf(sFile)
            Case FT.DXF
                bOk = bOk AndAlso OblanorImportDxf(sFile, m_dDxfScale)
            Case FT.IMG
                bOk = bOk AndAlso ImportPicture(sFile, m_dImgScale)
            Case FT.PNT
                bOk = bOk AndAlso OblanorImportPnt(sFile, nExportType)
            Case FT.STL
                bOk = bOk AndAlso OblanorImportStl(sFile, m_dStlScale)
            Case FT.OFF
                bOk = bOk AndAlso OblanorImportOff(sFile, m_dOffScale)
            Case FT.PLY
                bOk = bOk AndAlso OblanorImportPly(sFile, m_dPlyScale)
            Case FT._3MF
                bOk = bOk AndAlso OblanorImport3MF(sFile, nExportType)
            Case FT._3DM
                bOk = bOk AndAlso OblanorImport3dm(sFile)
            Case FT.IGES, FT.STEP_, FT.ACIS, FT.PARASOLID, FT.JT, FT.OBJ, FT.VRML
                bOk = bOk AndAlso OblanorAdvancedImport(sFile, m_dAdvImpEps, nExportType)
        End Select
        ' Unlike InsertProject, this resets the current part and layer after every import,
        ' successful or not.
        OblanorResetCurrPartLayer()
        DisableCommandLog()
        RaiseEvent OnImportedProject(Me, sFile, bOk)
        RaiseEvent UpdateUI(Me, True)
        Cursor.Current = Cursors.Default
        Return bOk
    End Function

    ''' <summary>
    ''' The value is stored as given, with no clamping. It is read by the DXF branches of
    ''' InsertProject and ImportProject; the OFF, PLY and image setters below follow the same
    ''' pattern.
    ''' </summary>
    Public Sub SetScaleForDxfImport(ByVal dScale As Double)
        m_dDxfScale = dScale
    End Sub

    Public Sub SetScaleForStlImport(ByVal dScale As Double)
        m_dStlScale = dScale
    End Sub

    Public Sub SetScaleForOffImport(ByVal dScale As Double)
        m_dOffScale = dScale
    End Sub

    Public Sub SetScaleForPlyImport(ByVal dScale As Double)
        m_dPlyScale = dScale
    End Sub

    Public Sub SetScaleForImageImport(ByVal dScale As Double)
        m_dImgScale = dScale
    End Sub

    ''' <summary>
    ''' Places an image as a picture entity in two new nested groups under ROOT. The picture's size
    ''' is the image's pixel count times dScaleFactor.
    ''' </summary>
    Private Function ImportPicture(ByVal sFile As String, ByVal dScaleFactor As Double) As Boolean
        ' Only the inner group's id is checked. nId is that inner group and becomes the picture's
        ' parent.
        Dim nId As Integer = OblanorCreateGroup(OblanorCreateGroup(GDB_ID.ROOT))
        If nId = GDB_ID.NULL Then
            Return False
        End If
        Dim nPxW As Integer
        Dim nPxH As Integer
        ' The pixel size is read before adding the picture. If the read fails, False is returned,
        ' but the groups already created stay in place.
        If Not OblanorGetImagePixels(sFile, nPxW, nPxH) Then
            Return False
        End If
        ' The name uses the group id plus one, so a group id of 12 gives "Pic13".
        Dim sName As String = "Pic" & (nId + 1).ToString()
        ' Sizes come from pixels times scale: an 800 x 600 image at scale 0.5 gives 400 x 300.
        ' Success means the engine returned a non-NULL id for the new picture.
        Return (OblanorAddPicture(nId, sName, sFile, dScaleFactor * nPxW, dScaleFactor * nPxH, GDB_RT.LOC) <> GDB_ID.NULL)
    End Function

    ''' <summary>
    ''' Delegates to ExportGeomId with id 0, keeping the same file and dialog handling.
    ''' </summary>
    Public Function ExportProject(Optional ByVal sFile As String = "",
                                  Optional ByVal bWithDlg As Boolean = True) As Boolean
        Return ExportGeomId(0, sFile, bWithDlg)
    End Function

    Public Function ExportGeomId(ByVal nId As Integer,
                                 Optional ByVal sFile As String = "",
                                 Optional ByVal bWithDlg As Boolean = True) As Boolean
        ' This path calls ResetStatus with True, whereas the open, insert, import and save methods
        ' pass False.
        ResetStatus(True)
        Dim sName As String = sFile
        If bWithDlg Then
            ' Preselects the filter matching sFile's extension: dxf 1, stl 2, 3mf 3, 3dm 4, svg 5,
            ' images 6. Any other or missing extension also falls to 6.
            Dim nFilterIndex As Integer = 6
            Select Case Path.GetExtension(sFile).ToLower()
                Case ".dxf"
                    nFilterIndex = 1
                Case ".stl"
                    nFilterIndex = 2
                Case ".3mf"
                    nFilterIndex = 3
                Case ".3dm"
                    nFilterIndex = 4
                Case ".svg"
                    nFilterIndex = 5
                Case ".png", ".jpg", ".jpeg", ".bmp"
                    nFilterIndex = 6
            End Select
            Dim saveFileDialog As New SaveFileDialog()
            saveFileDialog.Title = "Export"
            saveFileDialog.Filter = "AutoCAD drawing exchange (*.dxf)|*.dxf" _
                                  & "|Stereolithography (*.stl)|*.stl" _
                                  & "|3D Manufacturing format (*.3mf)|*.3mf" _
                                  & "|Rhino format (*.3dm)|*.3dm" _
                                  & "|Svg (*.svg)|*.svg" _
                                  & "|Images (*.png;*.jpg;*.jpeg;*.bmp)|*.png;*.jpg;*.jpeg;*.bmp" _
                                  & "|All Files (*.*)|*.*"
            saveFileDialog.FilterIndex = nFilterIndex
            saveFileDialog.FileName = sFile
            If saveFileDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                Return True
            End If
            sName = saveFileDialog.FileName
        End If

        Dim nType As Integer = OblanorGetFileType(sName)
        ' HTML passes this check although the dialog has no HTML filter. It is reached through
        ' "All Files" or a path given with bWithDlg False. Unknown types show a message box before
        ' any event is raised.
        If nType <> FT.DXF And nType <> FT._3MF And nType <> FT._3DM And nType <> FT.STL And nType <> FT.IMG And nType <> FT.SVG And nType <> FT.HTML Then
            MessageBox.Show("File type unknown", "Error", MessageBoxButtons.OK, MessageBoxIcon.[Error])
            Return False
        End If
        RaiseEvent OnExportingProject(Me)
        Cursor.Current = Cursors.WaitCursor
        EnableCommandLog()
        Dim bOk As Boolean = False
        If nType = FT.DXF Then
            bOk = OblanorExportDxf(nId, sName, m_nExportDxfFlag, m_nExportFilter)
        ElseIf nType = FT.STL Then
            bOk = OblanorExportStl(nId, sName, m_nExportFilter)
        ElseIf nType = FT._3MF Then
            bOk = OblanorExport3MF(nId, sName, m_nExportFilter)
        ElseIf nType = FT._3DM Then
            bOk = OblanorExport3dm(nId, sName, m_nExportFilter)
        ElseIf nType = FT.IMG Then
            ' The image branch does not use nId. It renders the current show mode at the stored
            ' m_nImgWidth by m_nImgHeight with two identical white colors.
            Dim nScene As Integer = OblanorGetShowMode()
            Dim color1 As New Color3d(255, 255, 255, 100)
            Dim color2 As New Color3d(255, 255, 255, 100)
            bOk = OblanorGetImage(nScene, color1, color2, m_nImgWidth, m_nImgHeight, sName)
        ElseIf nType = FT.SVG Then
            bOk = OblanorExportSvg(nId, sName, m_nExportFilter)
        ElseIf nType = FT.HTML Then
            bOk = OblanorExportThreeJS(nId, sName, m_nExportFilter)
        End If
        DisableCommandLog()
        RaiseEvent UpdateUI(Me, False)
        Cursor.Current = Cursors.Default
        RaiseEvent OnExportedProject(Me, sName, bOk)
        Return bOk
    End Function

    ''' <summary>
    ''' The stored filter is passed to every export branch except image export, and the DXF flag
    ''' only to DXF export.
    ''' </summary>
    Public Sub SetDefaultFilterForExport(ByVal nFilter As Integer)
        m_nExportFilter = nFilter
    End Sub

    Public Sub SetDefaultForDxfExport(ByVal nFlag As Integer)
        m_nExportDxfFlag = nFlag
    End Sub

    Public Sub SetDefaultForImageExport(ByVal nWidth As Integer, ByVal nHeight As Integer)
        m_nImgWidth = nWidth
        m_nImgHeight = nHeight
    End Sub

    ''' <summary>
    ''' Runs a Lua or test-command script chosen by dialog or given as sDir. The same
    ''' cancel-returns-True convention applies.
    ''' </summary>
    Public Function Exec(Optional ByVal sDir As String = "", Optional ByVal bWithDlg As Boolean = True) As Boolean
        Dim sFile As String = sDir
        If bWithDlg Then
            Dim openFileDialog As New OpenFileDialog()
            openFileDialog.Title = "Exec Script"
            openFileDialog.Filter = "Lua commands(*.lua)|*.lua|Test commands(*.tsc)|*.tsc|All Files (*.*)|*.*"
            openFileDialog.FilterIndex = 1
            openFileDialog.InitialDirectory = sDir
            If openFileDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                Return True
            End If
            sFile = openFileDialog.FileName
        End If
        ' The extension is upper-cased, so ".lua", ".Lua" and ".LUA" are all accepted. Any other
        ' extension stops with a message box before OnExecutingScript is raised.
        Dim sExt As String = UCase(Path.GetExtension(sFile))
        If sExt <> ".LUA" And sExt <> ".TSC" Then
            MessageBox.Show("Script type unknow", "Error", MessageBoxButtons.OK, MessageBoxIcon.[Error])
            Return False
        End If
        RaiseEvent OnExecutingScript(Me)
        Cursor.Current = Cursors.WaitCursor
        EnableCommandLog()
        Dim bOk As Boolean = False
        If sExt = ".LUA" Then
            bOk = OblanorLuaExecFile(sFile, True)
        Else
            bOk = OblanorTscExecFile(sFile)
        End If
        DisableCommandLog()
        RaiseEvent UpdateUI(Me, True)
        Cursor.Current = Cursors.Default
        ' sErr stays empty on success. On failure it holds the Lua engine's last error, or a fixed
        ' message for test-command scripts, and is passed to OnExecutedScript.
        Dim sErr As String = String.Empty
        If Not bOk Then
            If sExt = ".LUA" Then
                OblanorLuaGetLastError(sErr)
            Else
                sErr = "Error executing script"
            End If
        End If
        RaiseEvent OnExecutedScript(Me, sFile, bOk, sErr)
        Return bOk
    End Function

    Public Event OnExecCmdEnd As OnExecCmdEndEventHandler

End Class
