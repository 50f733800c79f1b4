Imports OblanorInterface.Point3d
Imports OblanorInterface.Vector3d
Imports OblanorInterface.Frame
Imports OblanorInterface.SEP

Partial Public Class Controller

    Public Event OnNewProject As OnNewProjectEventHandler
    Public Event OnOpeningProject As OnOpeningProjectEventHandler
    Public Event OnOpenProject As OnOpenProjectEventHandler
    Public Event OnInsertingProject As OnInsertingProjectEventHandler
    Public Event OnInsertedProject As OnInsertedProjectEventHandler
    Public Event OnSavingProject As OnSavingProjectEventHandler
    Public Event OnSavedProject As OnSavedProjectEventHandler
    Public Event OnSavingObject As OnSavingObjectEventHandler
    Public Event OnSavedObject As OnSavedObjectEventHandler
    Public Event OnImportingProject As OnImportingProjectEventHandler
    Public Event OnImportedProject As OnImportedProjectEventHandler
    Public Event OnExportingProject As OnExportingProjectEventHandler
    Public Event OnExportedProject As OnExportedProjectEventHandler
    Public Event OnExecutingScript As OnExecutingScriptEventHandler
    Public Event OnExecutedScript As OnExecutedScriptEventHandler
    Public Event PrepareInputBox As PrepareInputBoxEventHandler
    Public Event SetInputBoxText As SetInputBoxTextEventHandler
    Public Event SetInputBoxCheck As SetInputBoxCheckEventHandler

    Private m_Scene As Scene            ' spazio 3d e relativa resource mete
    Private m_nLastCmd As CMD = CMD.NULL
    Private m_bLastContinue As Boolean = False
    Private m_nStep As Integer = 0
    Private m_bContinue As Boolean = False
    Private m_nContinueId As Integer = -1

    ' Dati ultimo comando e step
    Private m_ptP1 As OblanorInterface.Point3d
    Private m_sepP1 As OblanorInterface.SEP
    Private m_nIdP1 As Integer
    Private m_ptP2 As OblanorInterface.Point3d
    Private m_sepP2 As OblanorInterface.SEP
    Private m_nIdP2 As Integer
    Private m_ptP3 As OblanorInterface.Point3d
    Private m_ptV As OblanorInterface.Point3d
    Private m_ptW As OblanorInterface.Point3d
    Private m_ptLast As OblanorInterface.Point3d
    Private m_sepLast As OblanorInterface.SEP
    ''' <summary>
    ''' Starts on the X axis so a direction is defined before any command sets one.
    ''' </summary>
    Private m_vtLast As OblanorInterface.Vector3d = OblanorInterface.Vector3d.X_AX
    Private m_nIdLast As Integer = -1
    Private m_dPrev As Double = 0.0
    Private m_dAux As Double = 0.0
    Private m_dLast As Double = 0.0
    ''' <summary>
    ''' The upper bound 2 gives three elements, indices 0 to 2; m_d3Prev has the same size.
    ''' </summary>
    Private m_d3Last(2) As Double
    Private m_d3Prev(2) As Double
    Private m_nLast As Integer = 0
    Private m_sLast As String = String.Empty
    Private m_bLast As Boolean = False
    Private m_bPnt3dVsDbl As Boolean = False
    Private m_ptCont As OblanorInterface.Point3d
    Private m_vtCont As OblanorInterface.Vector3d = OblanorInterface.Vector3d.X_AX

    ' Ultimi valori input
    Private m_dLastLen As Double = If(OblanorInterface.OblanorUiUnitsAreMM, 100.0, 4 * 25.4)
    ''' <summary>
    ''' Defaults are held in millimetres. In inch mode each one is a round number of inches times
    ''' 25.4, so a 1 inch diameter is stored as 25.4 and the length default above as 4 * 25.4 =
    ''' 101.6.
    ''' </summary>
    Private m_dLastDiam As Double = If(OblanorInterface.OblanorUiUnitsAreMM, 20.0, 1 * 25.4)
    Private m_dLastFillet As Double = If(OblanorInterface.OblanorUiUnitsAreMM, 10.0, 0.5 * 25.4)
    Private m_dLastChamfer As Double = If(OblanorInterface.OblanorUiUnitsAreMM, 10.0, 0.5 * 25.4)
    Private m_dLastTextH As Double = If(OblanorInterface.OblanorUiUnitsAreMM, 10.0, 0.5 * 25.4)
    Private m_bLastCapEndsCheck As Boolean = False
    Private m_dLastExtrude As Double = If(OblanorInterface.OblanorUiUnitsAreMM, 20.0, 1.0 * 25.4)
    Private m_dLastExtend As Double = If(OblanorInterface.OblanorUiUnitsAreMM, 50.0, 2.0 * 25.4)
    Private m_bLastRuledCheck As Boolean = False
    Private m_bLastBooleanCheck As Boolean = False
    Private m_bLastTransfCheck As Boolean = False
    Private m_bLastAcceptOnCheck As Boolean = False
    Private m_bLastOffsetCheck As Boolean = True
    Private m_dLastOffset As Double = If(OblanorInterface.OblanorUiUnitsAreMM, 10.0, 0.5 * 25.4)
    Private m_nLinDimType As Integer = 0

    Private m_bModifyCurveByMove As Boolean = False

    ' Da Options
    Private m_dStmEps As Double = 0.05                 ' tolleranza di approx sui file STM ed export/import advanced
    Private m_nInpType As IBT = IBT.TY_NULL            ' tipo di oggetto atteso stringa/intero, valore lunghezza
    Private m_dDxfScale As Double = 1.0                ' scala multipla durante l'importazione di Dxf
    ''' <summary>
    ''' A factor of 1.0 leaves imported sizes unchanged; the same holds for the other import scales.
    ''' </summary>
    Private m_dStlScale As Double = 1.0                ' scala multipla durante l'importazione di Stl
    Private m_dOffScale As Double = 1.0                ' scala multipla durante l'importazione di Off
    Private m_dPlyScale As Double = 1.0                ' scala multipla durante l'importazione di tutti file Ascii e Stl
    Private m_dImgScale As Double = 1.0                ' scala multipla durante l'importazione di Bmp, Png, Jpg
    Private m_dAdvImpEps As Double = 0.05              ' tolleranza di approx per export/import advanced
    ''' <summary>
    ''' Each term is a distinct power of two, so each adds a separate bit; the resulting mask is
    ''' 393.
    ''' </summary>
    Private m_nExportFilter As Integer = 1 + 8 + 128 + 256 ' filtro per file Export
    ''' <summary>
    ''' Starts at value 1 with neither the +4 nor the +8 option added.
    ''' </summary>
    Private m_nExportDxfFlag As Integer = 0 + 1        ' Flag Export: 0/1 = Polyline 2D/Line+Arc/Quadratic/Cubic  (+4=comprimere, +8=normalizzare)
    Private m_nImgWidth As Integer = 400
    Private m_nImgHeight As Integer = 300

    ''' <summary>
    ''' Fixed at 100 whatever the UI units, unlike the unit-dependent m_dLastLen default.
    ''' </summary>
    Private LEN_STD As Double = 100.0    ' usata per shortcut F3
    Private EXTEND_ADD As Double = 10.0
    Private EXTEND_BIG_ADD As Double = 200.0

    ' variabili che servono per conservare il font dei testi
    Private m_sFonts As New System.Collections.ArrayList
    Private m_bCustomColors As Boolean = False
    Private m_sCustColSect As String = ""
    Private m_sCustColKey As String = ""
    ' gestione file di log comandi
    Private m_bCommandLog As Boolean = False

End Class
