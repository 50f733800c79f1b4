Imports System.Security.Permissions
Imports System.Runtime.InteropServices

Partial Public Module OblanorInterface

	''' <summary>
	''' Ottiene stringa dump Gruppo
	''' </summary>
	''' <param name="nId">Identificativo del gruppo</param>
	''' <param name="sDump">stringa dump</param>
	''' <returns>se riuscito</returns>
	Public Function OblanorGroupDump(ByVal nId As Integer, ByRef sDump As String) As Boolean
		Dim pDump As IntPtr
		Dim bRes As Boolean
		' IntPtr.Size is 4 in a 32-bit process and 8 in a 64-bit one. Every wrapper in this module
		' tests it to call the _32 or _64 entry point that matches the running process. The two
		' branches must always pass the same arguments.
		If IntPtr.Size = 4 Then
			bRes = OblanorGroupDump_32(nId, pDump)
		Else
			bRes = OblanorGroupDump_64(nId, pDump)
		End If
		' Copy first, free second. PtrToStringUni reads UTF-16 up to the first null character.
		' Only then is the buffer in pDump released with OblanorFreeMemory, since it must not be
		' read after the free. On failure the pointer is neither read nor freed, and sDump is set
		' to empty so no earlier caller value survives.
		If bRes Then
			sDump = Marshal.PtrToStringUni(pDump)
			OblanorFreeMemory(pDump)
		Else
			sDump = String.Empty
		End If
		Return bRes
	End Function

	''' <summary>
	''' Ottiene stringa dump primitiva geometrica
	''' </summary>
	''' <param name="nId">Identificativo dell'oggetto</param>
	''' <param name="sDump">stringa dump</param>
	''' <returns>se riuscito</returns>
	Public Function OblanorGeoObjDump(ByVal nId As Integer, ByRef sDump As String) As Boolean
		Dim pDump As IntPtr
		Dim bRes As Boolean
		If IntPtr.Size = 4 Then
			bRes = OblanorGeoObjDump_32(nId, pDump)
		Else
			bRes = OblanorGeoObjDump_64(nId, pDump)
		End If
		' Same copy-then-free pattern as OblanorGroupDump. sDump is empty whenever the call
		' fails.
		If bRes Then
			sDump = Marshal.PtrToStringUni(pDump)
			OblanorFreeMemory(pDump)
		Else
			sDump = String.Empty
		End If
		Return bRes
	End Function

	''' <summary>
	''' Imposta un livello
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="nLevel">Livello</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorSetLevel(ByVal nId As Integer, ByVal nLevel As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorSetLevel_32(nId, nLevel)
		Else
			Return OblanorSetLevel_64(nId, nLevel)
		End If
	End Function

	''' <summary>
	''' Annulta il livello impostato. Verà utilizzato il valore associato al padre
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorRevertLevel(ByVal nId As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorRevertLevel_32(nId)
		Else
			Return OblanorRevertLevel_64(nId)
		End If
	End Function

	''' <summary>
	''' Ottiene il valore del livello impostato. Può dare errore se non è impostato il livello.
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="nLevel">Livello</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorGetLevel(ByVal nId As Integer, ByRef nLevel As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorGetLevel_32(nId, nLevel)
		Else
			Return OblanorGetLevel_64(nId, nLevel)
		End If
	End Function

	''' <summary>
	''' Ottiene il valore del livello. Cerca il livello impostato sull'oggetto o eventualmente lo eredita dai genitori
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="nLevel">Livello</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorGetCalcLevel(ByVal nId As Integer, ByRef nLevel As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorGetCalcLevel_32(nId, nLevel)
		Else
			Return OblanorGetCalcLevel_64(nId, nLevel)
		End If
	End Function

	''' <summary>
	''' Imposta un modo
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="nMode">Modo</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorSetMode(ByVal nId As Integer, ByVal nMode As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorSetMode_32(nId, nMode)
		Else
			Return OblanorSetMode_64(nId, nMode)
		End If
	End Function

	''' <summary>
	''' Annulla il modo impostato. Verà utilizzato il valore associato al padre
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorRevertMode(ByVal nId As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorRevertMode_32(nId)
		Else
			Return OblanorRevertMode_64(nId)
		End If
	End Function

	''' <summary>
	''' Ottiene il valore del modo impostato. Può dare errore se non è impostato il modo.
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="nMode">Modo</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorGetMode(ByVal nId As Integer, ByRef nMode As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorGetMode_32(nId, nMode)
		Else
			Return OblanorGetMode_64(nId, nMode)
		End If
	End Function

	''' <summary>
	''' Ottiene il valore del modo. Cerca il modo impostato sull'oggetto o eventualmente lo eredita dai genitori
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="nMode">Modo</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorGetCalcMode(ByVal nId As Integer, ByRef nMode As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorGetCalcMode_32(nId, nMode)
		Else
			Return OblanorGetCalcMode_64(nId, nMode)
		End If
	End Function

	''' <summary>
	''' Imposta uno stato
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="nStat">Stato</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorSetStatus(ByVal nId As Integer, ByVal nStat As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorSetStatus_32(nId, nStat)
		Else
			Return OblanorSetStatus_64(nId, nStat)
		End If
	End Function

	''' <summary>
	''' Annulla lo stato impostato. Verà utilizzato il valore associato al padre
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorRevertStatus(ByVal nId As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorRevertStatus_32(nId)
		Else
			Return OblanorRevertStatus_64(nId)
		End If
	End Function

	''' <summary>
	''' Ottiene il valore dello stato impostato. Può dare errore se non è impostato lo stato.
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="nStat">Stato</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorGetStatus(ByVal nId As Integer, ByRef nStat As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorGetStatus_32(nId, nStat)
		Else
			Return OblanorGetStatus_64(nId, nStat)
		End If
	End Function

	''' <summary>
	''' Ottiene il valore dello stato. Cerca lo stato impostato sull'oggetto o eventualmente lo eredita dai genitori
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="nStat">Stato</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorGetCalcStatus(ByVal nId As Integer, ByRef nStat As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorGetCalcStatus_32(nId, nStat)
		Else
			Return OblanorGetCalcStatus_64(nId, nStat)
		End If
	End Function

	''' <summary>
	''' Verifica se un oggetto è visibile
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <returns>Se visibile</returns>
	Public Function OblanorIsVisibleObj(ByVal nId As Integer) As Boolean
		' nStat starts at GDB_ST.ON_, but AndAlso tests it only after a successful read. An object
		' whose status cannot be computed counts as not visible, and any nonzero status, inherited
		' or set, counts as visible.
		Dim nStat As GDB_ST = GDB_ST.ON_
		Return OblanorGetCalcStatus(nId, nStat) AndAlso nStat <> 0
	End Function

	''' <summary>
	''' Imposta un marchio utente all'oggetto geometrico con l'Id fornito
	''' </summary>
	''' <param name="nId">Id dell'oggetto geometrico</param>
	''' <param name="nMark">valore del marchio</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorSetMark(ByVal nId As Integer, ByVal nMark As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorSetMark_32(nId, nMark)
		Else
			Return OblanorSetMark_64(nId, nMark)
		End If
	End Function

	''' <summary>
	''' Imposta un marchio utente all'oggetto geometrico con l'Id fornito ( ovvero lo setta a 1 )
	''' </summary>
	''' <param name="nId">Id dell'oggetto geometrico</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorSetMark(ByVal nId As Integer) As Boolean
		If IntPtr.Size = 4 Then
			' This overload always writes the mark value 1. OblanorResetMark is the way back to
			' 0.
			Return OblanorSetMark_32(nId, 1)
		Else
			Return OblanorSetMark_64(nId, 1)
		End If
	End Function

	''' <summary>
	''' Resetta un marchio utente all'oggetto geometrico con l'Id fornito. Lo setta a 0
	''' </summary>
	''' <param name="nId">Id dell'oggetto geometrico</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorResetMark(ByVal nId As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorResetMark_32(nId)
		Else
			Return OblanorResetMark_64(nId)
		End If
	End Function

	''' <summary>
	''' Verifica se ad un oggetto geometrico è stato impostato un marchio utente
	''' </summary>
	''' <param name="nId">Id dell'oggetto geometrico</param>
	''' <returns>Se marcato</returns>
	Public Function OblanorGetMark(ByVal nId As Integer, ByRef bMark As Boolean) As Boolean
		If IntPtr.Size = 4 Then
			' The mark arrives in bMark, and the return value is passed through unchanged from the
			' engine call.
			Return OblanorGetMark_32(nId, bMark)
		Else
			Return OblanorGetMark_64(nId, bMark)
		End If
	End Function

	''' <summary>
	''' Verifica se ad un oggetto geometrico è stato impostato un marchio utente
	''' </summary>
	''' <param name="nId">Id dell'oggetto geometrico</param>
	''' <returns>Se marcato</returns>
	Public Function OblanorGetCalcMark(ByVal nId As Integer, ByRef bMark As Boolean) As Boolean
		If IntPtr.Size = 4 Then
			' Same as OblanorGetMark, but through the Calc entry point, which resolves the mark
			' rather than reading only the value set on the object.
			Return OblanorGetCalcMark_32(nId, bMark)
		Else
			Return OblanorGetCalcMark_64(nId, bMark)
		End If
	End Function

	''' <summary>
	''' Imposta un colore
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="ColObj">Colore</param>
	''' <param name="bSetAlpha">Se impostare anche il valore della trasparenza</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorSetColor(ByVal nId As Integer, ByRef ColObj As Color3d, Optional bSetAlpha As Boolean = True) As Boolean
		If IntPtr.Size = 4 Then
			' bSetAlpha defaults to True, so a call that omits it also writes the transparency
			' carried in ColObj.
			Return OblanorSetColor_32(nId, ColObj, bSetAlpha)
		Else
			Return OblanorSetColor_64(nId, ColObj, bSetAlpha)
		End If
	End Function

	''' <summary>
	''' Imposta la trasparenza
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="nAlpha">Trasparenza</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorSetAlpha(ByVal nId As Integer, ByVal nAlpha As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorSetAlpha_32(nId, nAlpha)
		Else
			Return OblanorSetAlpha_64(nId, nAlpha)
		End If
	End Function

	''' <summary>
	''' Annulla il colore impostato. Verà utilizzato il valore associato al padre
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorResetColor(ByVal nId As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorResetColor_32(nId)
		Else
			Return OblanorResetColor_64(nId)
		End If
	End Function

	''' <summary>
	''' Ottiene il valore del colore impostato. Può dare errore se non è impostato il colore.
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="ColObj">Colore</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorGetColor(ByVal nId As Integer, ByRef ColObj As Color3d) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorGetColor_32(nId, ColObj)
		Else
			Return OblanorGetColor_64(nId, ColObj)
		End If
	End Function

	''' <summary>
	''' Ottiene il valore del colore. Cerca il colore impostato sull'oggetto o eventualmente lo eredita dai genitori
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="ColObj">Colore</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorGetCalcColor(ByVal nId As Integer, ByRef ColObj As Color3d) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorGetCalcColor_32(nId, ColObj)
		Else
			Return OblanorGetCalcColor_64(nId, ColObj)
		End If
	End Function

	''' <summary>
	''' Imposta un nome ad un oggetto
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="sName">Nome</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorSetName(ByVal nId As Integer, ByVal sName As String) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorSetName_32(nId, sName)
		Else
			Return OblanorSetName_64(nId, sName)
		End If
	End Function

	''' <summary>
	''' Ottiene il nome di un oggetto
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="sName">Nome</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorGetName(ByVal nId As Integer, ByRef sName As String) As Boolean
		Dim pName As IntPtr
		Dim bRes As Boolean
		If IntPtr.Size = 4 Then
			bRes = OblanorGetName_32(nId, pName)
		Else
			bRes = OblanorGetName_64(nId, pName)
		End If
		' Same copy-then-free pattern as OblanorGroupDump. On failure sName becomes empty, so an
		' empty name alone does not mean the call succeeded.
		If bRes Then
			sName = Marshal.PtrToStringUni(pName)
			OblanorFreeMemory(pName)
		Else
			sName = String.Empty
		End If
		Return bRes
	End Function

	''' <summary>
	''' Verifica se esiste un nome associato all'oggetto
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <returns>Se esiste</returns>
	Public Function OblanorExistsName(ByVal nId As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorExistsName_32(nId)
		Else
			Return OblanorExistsName_64(nId)
		End If
	End Function

	''' <summary>
	''' Rimuove il nome da un oggetto (se posseduto)
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <returns>Se trovato</returns>
	Public Function OblanorRemoveName(ByVal nId As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorRemoveName_32(nId)
		Else
			Return OblanorRemoveName_64(nId)
		End If
	End Function

	''' <summary>
	''' Imposta un informazione stringa ad un oggetto ( sVal non deve essere troppo lunga )
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="sKey">Chiave dell'informazione</param>
	''' <param name="sInfo">Informazione</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorSetInfo(ByVal nId As Integer, ByVal sKey As String, ByVal sInfo As String, Optional bVerify As Boolean = False) As Boolean
		' With bVerify set, a value equal to the stored one is not rewritten and True is returned
		' with no native call. If the key cannot be read and sInfo is empty, nothing is written
		' either, so a verified call never creates a key only to hold an empty string. For
		' example: key missing and sInfo empty gives True with no write; key missing and sInfo "A"
		' falls through to the write; stored "A" and sInfo "B" jumps to _SetInfo.
		If bVerify Then ' se non diverso lo imposta
			Dim sInfoOld As String = ""
			If OblanorGetInfo(nId, sKey, sInfoOld) Then
				' Only a differing value jumps to the write. The jump also skips the empty-string
				' test below, which applies only when the read failed.
				If sInfo <> sInfoOld Then GoTo _SetInfo
				Return True
			ElseIf sInfo = "" Then
				Return True
			End If
		End If
' Reached by falling through when bVerify is False, or when the verify branch decided a write is
' needed.
_SetInfo:
		If IntPtr.Size = 4 Then
			Return OblanorSetInfo_32(nId, sKey, sInfo)
		Else
			Return OblanorSetInfo_64(nId, sKey, sInfo)
		End If
	End Function

	''' <summary>
	''' Imposta un informazione booleana ad un oggetto
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="sKey">Chiave dell'informazione</param>
	''' <param name="bInfo">Informazione</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorSetInfo(ByVal nId As Integer, ByVal sKey As String, ByVal bInfo As Boolean, Optional bVerify As Boolean = False) As Boolean
		Dim bTemp As Boolean
		' The AndAlso order matters. bTemp is compared only after a successful read, so a missing
		' or unreadable key always leads to a write. The other typed overloads follow the same
		' rule.
		If bVerify AndAlso OblanorGetInfo(nId, sKey, bTemp) AndAlso bInfo = bTemp Then ' se non diverso lo imposta
			Return True
		End If
		If IntPtr.Size = 4 Then
			Return OblanorSetInfoBool_32(nId, sKey, bInfo)
		Else
			Return OblanorSetInfoBool_64(nId, sKey, bInfo)
		End If
	End Function

	''' <summary>
	''' Imposta un informazione intera ad un oggetto
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="sKey">Chiave dell'informazione</param>
	''' <param name="nInfo">Informazione</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorSetInfo(ByVal nId As Integer, ByVal sKey As String, ByVal nInfo As Integer, Optional bVerify As Boolean = False) As Boolean
		Dim nTemp As Integer
		' A key that cannot be read as an integer is always rewritten, even when bVerify is True.
		If bVerify AndAlso OblanorGetInfo(nId, sKey, nTemp) AndAlso nInfo = nTemp Then ' se non diverso lo imposta
			Return True
		End If
		If IntPtr.Size = 4 Then
			Return OblanorSetInfoInt_32(nId, sKey, nInfo)
		Else
			Return OblanorSetInfoInt_64(nId, sKey, nInfo)
		End If
	End Function

	''' <summary>
	''' Imposta un informazione reale ad un oggetto
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="sKey">Chiave dell'informazione</param>
	''' <param name="dInfo">Informazione</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorSetInfo(ByVal nId As Integer, ByVal sKey As String, ByVal dInfo As Double, Optional bVerify As Boolean = False) As Boolean
		Dim dTemp As Double
		' Values closer than EPS_ZERO count as equal and are not rewritten, so the stored number
		' stays the old one. For instance, with 2.0 stored, a new value of 2.0 plus half of
		' EPS_ZERO leaves 2.0 in place and still returns True.
		If bVerify AndAlso OblanorGetInfo(nId, sKey, dTemp) AndAlso Math.Abs(dInfo - dTemp) < EPS_ZERO Then ' se non diverso lo imposta
			Return True
		End If
		If IntPtr.Size = 4 Then
			Return OblanorSetInfoDouble_32(nId, sKey, dInfo)
		Else
			Return OblanorSetInfoDouble_64(nId, sKey, dInfo)
		End If
	End Function

	''' <summary>
	''' Imposta un informazione vettore ad un oggetto
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="sKey">Chiave dell'informazione</param>
	''' <param name="vtV">Informazione</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorSetInfo(ByVal nId As Integer, ByVal sKey As String, ByVal vtV As Vector3d, Optional bVerify As Boolean = False) As Boolean
		Dim vtTemp As Vector3d
		' AreSameVectorApprox decides equality, so a vector inside its tolerance counts as
		' unchanged and the stored vector is kept.
		If bVerify AndAlso OblanorGetInfo(nId, sKey, vtTemp) AndAlso AreSameVectorApprox(vtV, vtTemp) Then ' se non diverso lo imposta
			Return True
		End If
		If IntPtr.Size = 4 Then
			Return OblanorSetInfoVector_32(nId, sKey, vtV)
		Else
			Return OblanorSetInfoVector_64(nId, sKey, vtV)
		End If
	End Function

	''' <summary>
	''' Imposta un informazione punto ad un oggetto
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="sKey">Chiave dell'informazione</param>
	''' <param name="ptP">Informazione</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorSetInfo(ByVal nId As Integer, ByVal sKey As String, ByVal ptP As Point3d, Optional bVerify As Boolean = False) As Boolean
		Dim ptTemp As Point3d
		' AreSamePointApprox decides equality, so a point inside its tolerance counts as unchanged
		' and the stored point is kept.
		If bVerify AndAlso OblanorGetInfo(nId, sKey, ptTemp) AndAlso AreSamePointApprox(ptP, ptTemp) Then ' se non diverso lo imposta
			Return True
		End If
		If IntPtr.Size = 4 Then
			Return OblanorSetInfoPoint_32(nId, sKey, ptP)
		Else
			Return OblanorSetInfoPoint_64(nId, sKey, ptP)
		End If
	End Function

	''' <summary>
	''' Imposta un informazione riquadro ad un oggetto
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="sKey">Chiave dell'informazione</param>
	''' <param name="Box">Informazione</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorSetInfo(ByVal nId As Integer, ByVal sKey As String, ByVal Box As BBox3d, Optional bVerify As Boolean = False) As Boolean
		If bVerify Then ' se non diverso lo imposta
			Dim BoxTemp = New BBox3d
			' AreSameBBoxApprox decides equality. If the stored box cannot be read back, including
			' when Setup rejects its corners, the new box is written.
			If OblanorGetInfo(nId, sKey, BoxTemp) AndAlso AreSameBBoxApprox(Box, BoxTemp) Then
				Return True
			End If
		End If
		If IntPtr.Size = 4 Then
			' The box crosses to the engine as its two corners, Min then Max. The box overload of
			' OblanorGetInfo rebuilds it from the same two points.
			Return OblanorSetInfoBBox_32(nId, sKey, Box.Min, Box.Max)
		Else
			Return OblanorSetInfoBBox_64(nId, sKey, Box.Min, Box.Max)
		End If
	End Function

	''' <summary>
	''' Imposta un informazione sistema di riferimento ad un oggetto
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="sKey">Chiave dell'informazione</param>
	''' <param name="Frame">Informazione</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorSetInfo(ByVal nId As Integer, ByVal sKey As String, ByVal Frame As Frame3d, Optional bVerify As Boolean = False) As Boolean
		If bVerify Then ' se non diverso lo imposta
			Dim frTemp = New Frame3d
			' AreSameFrameApprox decides equality. If the stored frame cannot be read back,
			' including when Setup rejects it, the new frame is written.
			If OblanorGetInfo(nId, sKey, frTemp) AndAlso AreSameFrameApprox(Frame, frTemp) Then
				Return True
			End If
		End If
		If IntPtr.Size = 4 Then
			' The frame is passed as its origin plus three axis vectors, in the same order the
			' frame overload of OblanorGetInfo reads them back.
			Return OblanorSetInfoFrame_32(nId, sKey, Frame.Orig, Frame.VersX, Frame.VersY, Frame.VersZ)
		Else
			Return OblanorSetInfoFrame_64(nId, sKey, Frame.Orig, Frame.VersX, Frame.VersY, Frame.VersZ)
		End If
	End Function

	''' <summary>
	''' Ottiene le informazioni stringa di un oggetto
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="sKey">Chiave dell'informazione</param>
	''' <param name="sInfo">Informazione</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorGetInfo(ByVal nId As Integer, ByVal sKey As String, ByRef sInfo As String) As Boolean
		Dim pInfo As IntPtr
		Dim bRes As Boolean
		If IntPtr.Size = 4 Then
			bRes = OblanorGetInfo_32(nId, sKey, pInfo)
		Else
			bRes = OblanorGetInfo_64(nId, sKey, pInfo)
		End If
		' On failure sInfo becomes empty. An empty result therefore cannot tell a missing key from
		' a stored empty string, so check the return value.
		If bRes Then
			sInfo = Marshal.PtrToStringUni(pInfo)
			OblanorFreeMemory(pInfo)
		Else
			sInfo = String.Empty
		End If
		Return bRes
	End Function

	''' <summary>
	''' Ottiene le informazioni bool dell'oggetto
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="sKey">Chiave dell'informazione</param>
	''' <param name="bInfo">Informazione</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorGetInfo(ByVal nId As Integer, ByVal sKey As String, ByRef bInfo As Boolean) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorGetInfoBool_32(nId, sKey, bInfo)
		Else
			Return OblanorGetInfoBool_64(nId, sKey, bInfo)
		End If
	End Function

	''' <summary>
	''' Ottiene le informazioni intere dell'oggetto
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="sKey">Chiave dell'informazione</param>
	''' <param name="nInfo">Informazioni</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorGetInfo(ByVal nId As Integer, ByVal sKey As String, ByRef nInfo As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorGetInfoInt_32(nId, sKey, nInfo)
		Else
			Return OblanorGetInfoInt_64(nId, sKey, nInfo)
		End If
	End Function

	''' <summary>
	''' Ottiene le informazioni reali di un oggetto
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="sKey">Chiave dell'informazione</param>
	''' <param name="dInfo">Informazioni</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorGetInfo(ByVal nId As Integer, ByVal sKey As String, ByRef dInfo As Double) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorGetInfoDouble_32(nId, sKey, dInfo)
		Else
			Return OblanorGetInfoDouble_64(nId, sKey, dInfo)
		End If
	End Function

	''' <summary>
	''' Ottiene le informazioni vettoriali di un oggetto
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="sKey">Chiave dell'informazione</param>
	''' <param name="vtV">Informazioni</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorGetInfo(ByVal nId As Integer, ByVal sKey As String, ByRef vtV As Vector3d) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorGetInfoVector_32(nId, sKey, vtV)
		Else
			Return OblanorGetInfoVector_64(nId, sKey, vtV)
		End If
	End Function

	''' <summary>
	''' Ottiene le informazioni punto di un oggetto
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="sKey">Chiave dell'informazione</param>
	''' <param name="ptP">Informazione</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorGetInfo(ByVal nId As Integer, ByVal sKey As String, ByRef ptP As Point3d) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorGetInfoPoint_32(nId, sKey, ptP)
		Else
			Return OblanorGetInfoPoint_64(nId, sKey, ptP)
		End If
	End Function

	''' <summary>
	''' Ottiene le informazioni riquadro di un oggetto
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="sKey">Chiave dell'informazione</param>
	''' <param name="Box">Informazione</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorGetInfo(ByVal nId As Integer, ByVal sKey As String, ByRef Box As BBox3d) As Boolean
		Dim pt1, pt2 As Point3d
		If IntPtr.Size = 4 Then
			If Not OblanorGetInfoBBox_32(nId, sKey, pt1, pt2) Then Return False
		Else
			If Not OblanorGetInfoBBox_64(nId, sKey, pt1, pt2) Then Return False
		End If
		' The result comes from Box.Setup, so a successful native read can still return False if
		' Setup rejects the two corners. When the native read fails, Setup is never reached.
		Return Box.Setup(pt1, pt2)
	End Function

	''' <summary>
	''' Ottiene le informazioni sistema di riferimento di un oggetto
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="sKey">Chiave dell'informazione</param>
	''' <param name="Frame">Informazione</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorGetInfo(ByVal nId As Integer, ByVal sKey As String, ByRef Frame As Frame3d) As Boolean
		Dim pOrig As Point3d
		Dim vtX, vtY, vtZ As Vector3d
		If IntPtr.Size = 4 Then
			If Not OblanorGetInfoFrame_32(nId, sKey, pOrig, vtX, vtY, vtZ) Then Return False
		Else
			If Not OblanorGetInfoFrame_64(nId, sKey, pOrig, vtX, vtY, vtZ) Then Return False
		End If
		' The result comes from Frame.Setup, so a successful native read can still return False if
		' Setup rejects the origin and axes. When the native read fails, Setup is never reached.
		Return Frame.Setup(pOrig, vtX, vtY, vtZ)
	End Function

	''' <summary>
	''' Ottiene tutte le informazioni di un oggetto
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="vsInfos">Informazioni</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorGetAllInfo(ByVal nId As Integer, ByRef vsInfos() As String) As Boolean
		Dim pInfos As IntPtr
		Dim bRes As Boolean
		If IntPtr.Size = 4 Then
			bRes = OblanorGetAllInfo_32(nId, pInfos)
		Else
			bRes = OblanorGetAllInfo_64(nId, pInfos)
		End If
		If bRes Then
			' The text must be copied before OblanorFreeMemory, because pInfos is not used after
			' the free.
			Dim sInfos As String = Marshal.PtrToStringUni(pInfos)
			OblanorFreeMemory(pInfos)
			' If the call fails, or the text is empty or only whitespace, vsInfos is not assigned.
			' It keeps whatever the caller passed in, possibly Nothing. Entries are split on line
			' feed only. Two lines joined by one vbLf give a two-element array, and a trailing
			' line feed adds an empty last element.
			If Not String.IsNullOrWhiteSpace(sInfos) Then
				vsInfos = Split(sInfos, vbLf)
			End If
		End If
		Return bRes
	End Function

	''' <summary>
	''' Verifica se esiste una informazione associata all'oggetto
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="sKey">Chiave dell'informazione</param>
	''' <returns>Se esiste</returns>
	Public Function OblanorExistsInfo(ByVal nId As Integer, ByVal sKey As String) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorExistsInfo_32(nId, sKey)
		Else
			Return OblanorExistsInfo_64(nId, sKey)
		End If
	End Function

	''' <summary>
	''' Rimuove un'informazione da un oggetto (se posseduta)
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="sKey">Chiave dell'informazione</param>
	''' <returns>Se trovata</returns>
	Public Function OblanorRemoveInfo(ByVal nId As Integer, ByVal sKey As String) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorRemoveInfo_32(nId, sKey)
		Else
			Return OblanorRemoveInfo_64(nId, sKey)
		End If
	End Function

	''' <summary>
	''' Imposta il nome della texture
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <param name="sName">Nome della texture</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorSetTextureName(ByVal nId As Integer, ByVal sName As String) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorSetTextureName_32(nId, sName)
		Else
			Return OblanorSetTextureName_64(nId, sName)
		End If
	End Function

	''' <summary>
	''' Imposta il riferimento della texture
	''' </summary>
	''' <param name="nId">Identificativo della texture</param>
	''' <param name="frRef">Riferimento della texture</param>
	''' <param name="nRefType">Tipo di riferimento</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorSetTextureFrame(ByVal nId As Integer, ByRef frRef As Frame3d, Optional nRefType As GDB_RT = GDB_RT.LOC) As Boolean
		' nRefType defaults to GDB_RT.LOC, so without it the frame is taken in that reference.
		If IntPtr.Size = 4 Then
			Return OblanorSetTextureFrame_32(nId, frRef.Orig, frRef.VersX, frRef.VersY, frRef.VersZ, nRefType)
		Else
			Return OblanorSetTextureFrame_64(nId, frRef.Orig, frRef.VersX, frRef.VersY, frRef.VersZ, nRefType)
		End If
	End Function

	''' <summary>
	''' Rimuove i dati della texture da un oggetto (se posseduta)
	''' </summary>
	''' <param name="nId">Id dell'oggetto</param>
	''' <returns>Se trovata</returns>
	Public Function OblanorRemoveTextureData(ByVal nId As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorRemoveTextureData_32(nId)
		Else
			Return OblanorRemoveTextureData_64(nId)
		End If
	End Function

	''' <summary>
	''' Ottiene il nome della texture assegnata
	''' </summary>
	''' <param name="nId">Identificativo della texture</param>
	''' <param name="sName">Nome</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorGetTextureName(ByVal nId As Integer, ByRef sName As String) As Boolean
		Dim pName As IntPtr
		Dim bRes As Boolean
		If IntPtr.Size = 4 Then
			bRes = OblanorGetTextureName_32(nId, pName)
		Else
			bRes = OblanorGetTextureName_64(nId, pName)
		End If
		' Same copy-then-free pattern as OblanorGroupDump. sName is empty whenever the call
		' fails.
		If bRes Then
			sName = Marshal.PtrToStringUni(pName)
			OblanorFreeMemory(pName)
		Else
			sName = String.Empty
		End If
		Return bRes
	End Function

	''' <summary>
	''' Ottiene il riferimento della texture in un certo riferimento
	''' </summary>
	''' <param name="nId">Identificativo della texture</param>
	''' <param name="nRefId">Riferimento</param>
	''' <param name="frRef">Riferimento della texture</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorGetTextureFrame(ByVal nId As Integer, ByVal nRefId As Integer, ByRef frRef As Frame3d) As Boolean
		Dim pt As Point3d
		Dim vtX, vtY, vtZ As Vector3d
		If IntPtr.Size = 4 Then
			' The frame comes back relative to nRefId, which need not match the reference used
			' when it was set.
			If Not OblanorGetTextureFrame_32(nId, nRefId, pt, vtX, vtY, vtZ) Then Return False
		Else
			If Not OblanorGetTextureFrame_64(nId, nRefId, pt, vtX, vtY, vtZ) Then Return False
		End If
		' As with the info frame, frRef.Setup decides the outcome after a successful native read.
		Return frRef.Setup(pt, vtX, vtY, vtZ)
	End Function

	''' <summary>
	''' Imposta il filtro sulle tipologie di oggetti geometrici presenti nel DB, in funzione della selezione su schermo
	''' </summary>
	''' <param name="bZeroDim">Se filtra i punti</param>
	''' <param name="bCurve">Se filtra le curve</param>
	''' <param name="bSurf">Se filtra le superfici</param>
	''' <param name="bVolume">Se filtra i volumi</param>
	''' <param name="bExtra">Se filtra gli Extra</param>
	''' <returns>Se riuscita</returns>
	Public Function OblanorSetObjFilterForSelect(ByVal bZeroDim As Boolean, ByVal bCurve As Boolean, ByVal bSurf As Boolean, ByVal bVolume As Boolean, ByVal bExtra As Boolean) As Boolean
		If IntPtr.Size = 4 Then
			' One call sets all five flags together. Each call replaces the whole filter, not a
			' single kind.
			Return OblanorSetObjFilterForSelect_32(bZeroDim, bCurve, bSurf, bVolume, bExtra)
		Else
			Return OblanorSetObjFilterForSelect_64(bZeroDim, bCurve, bSurf, bVolume, bExtra)
		End If
	End Function

	''' <summary>
	''' Seleziona un oggetto del DB Geometrico
	''' </summary>
	''' <param name="nId">Id dell'oggetto geometrico</param>
	''' <returns>Se riuscita</returns>
	Public Function OblanorSelectObj(ByVal nId As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorSelectObj_32(nId)
		Else
			Return OblanorSelectObj_64(nId)
		End If
	End Function

	''' <summary>
	''' Deseleziona un oggetto del DB Geometrico
	''' </summary>
	''' <param name="nId">Id dell'oggetto geometrico</param>
	''' <returns>Se riuscita</returns>
	Public Function OblanorDeselectObj(ByVal nId As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorDeselectObj_32(nId)
		Else
			Return OblanorDeselectObj_64(nId)
		End If
	End Function

	''' <summary>
	''' Seleziona tutti gli oggetti geometrici del DB geometrico corrente
	''' </summary>
	''' <param name="bOnlyIfVisible">rende effettiva la selezione se gli oggetti son visibli</param>
	''' <returns>Se riuscita</returns>
	Public Function OblanorSelectAll(Optional ByVal bOnlyIfVisible As Boolean = False) As Boolean
		If IntPtr.Size = 4 Then
			' With the default False, selection ignores visibility.
			Return OblanorSelectAll_32(bOnlyIfVisible)
		Else
			Return OblanorSelectAll_64(bOnlyIfVisible)
		End If
	End Function

	''' <summary>
	''' Deseleziona tutti gli oggetti geometrici del DB geometrico corrente
	''' </summary>
	''' <returns>Se riuscita</returns>
	Public Function OblanorDeselectAll() As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorDeselectAll_32()
		Else
			Return OblanorDeselectAll_64()
		End If
	End Function

	''' <summary>
	''' Seleziona gli oggetti di un gruppo
	''' </summary>
	''' <param name="nGroupId">id del gruppo</param>
	''' <returns>Se riuscita</returns>
	Public Function OblanorSelectGroupObjs(ByVal nGroupId As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorSelectGroupObjs_32(nGroupId)
		Else
			Return OblanorSelectGroupObjs_64(nGroupId)
		End If
	End Function

	''' <summary>
	''' Deelziona gli oggetti di un gruppo
	''' </summary>
	''' <param name="nGroupId">id del gruppo</param>
	''' <returns>Se riuscita</returns>
	Public Function OblanorDeselectGroupObjs(ByVal nGroupId As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorDeselectGroupObjs_32(nGroupId)
		Else
			Return OblanorDeselectGroupObjs_64(nGroupId)
		End If
	End Function

	''' <summary>
	''' verifica se un oggetto è selezionato nel DB geometrico corrente
	''' </summary>
	''' <param name="nId">Id dell'oggetto geometrico</param>
	''' <returns>Se selezionato</returns>
	Public Function OblanorIsSelectedObj(ByVal nId As Integer) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorIsSelectedObj_32(nId)
		Else
			Return OblanorIsSelectedObj_64(nId)
		End If
	End Function

	''' <summary>
	''' ottiene il numero degli oggetti attualmente nella selezione
	''' </summary>
	''' <returns>Numero degli oggetti selezionati</returns>
	Public Function OblanorGetSelectedObjCount() As Integer
		' Read the count to size a buffer or skip the walk. A count of 0 means
		' OblanorGetFirstSelectedObj has nothing to return.
		If IntPtr.Size = 4 Then
			Return OblanorGetSelectedObjCount_32()
		Else
			Return OblanorGetSelectedObjCount_64()
		End If
	End Function

	''' <summary>
	''' ottiene il primo oggetto selezionato
	''' </summary>
	''' <returns>L'ID dell'oggetto con successo, GDB_ID_NULL se fallita</returns>
	Public Function OblanorGetFirstSelectedObj() As Integer
		' First/Next and Last/Prev walk a position kept by the engine, not by this module. Start
		' with First (or Last), then call Next (or Prev) until GDB_ID_NULL comes back. Changing
		' the selection in between affects the walk.
		If IntPtr.Size = 4 Then
			Return OblanorGetFirstSelectedObj_32()
		Else
			Return OblanorGetFirstSelectedObj_64()
		End If
	End Function

	''' <summary>
	''' ottiene l'oggetto selezionato successivo al corrente
	''' </summary>
	''' <returns>L'ID dell'oggetto con successo, GDB_ID_NULL se fallita</returns>
	Public Function OblanorGetNextSelectedObj() As Integer
		If IntPtr.Size = 4 Then
			Return OblanorGetNextSelectedObj_32()
		Else
			Return OblanorGetNextSelectedObj_64()
		End If
	End Function

	''' <summary>
	''' ottiene l'ultimo oggeto selezionato
	''' </summary>
	''' <returns>L'ID dell'oggetto con successo, GDB_ID_NULL se fallita</returns>
	Public Function OblanorGetLastSelectedObj() As Integer
		If IntPtr.Size = 4 Then
			Return OblanorGetLastSelectedObj_32()
		Else
			Return OblanorGetLastSelectedObj_64()
		End If
	End Function

	''' <summary>
	''' ottiene l'oggetto selezionato precedente al corrente
	''' </summary>
	''' <returns>L'ID dell'oggetto con successo, GDB_ID_NULL se fallita</returns>
	Public Function OblanorGetPrevSelectedObj() As Integer
		If IntPtr.Size = 4 Then
			Return OblanorGetPrevSelectedObj_32()
		Else
			Return OblanorGetPrevSelectedObj_64()
		End If
	End Function

	''' <summary>
	''' Imposta informazione sull'oggetto selezionato
	''' </summary>
	''' <param name="nId">Id dell'oggetto geometrico</param>
	''' <param name="nSub">indice della substruct</param>
	''' <param name="ptSel">punto in coord. loc. di selezione</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorSetSelInfo(ByVal nId As Integer, ByVal nSub As Integer, ByRef ptSel As Point3d) As Boolean
		If IntPtr.Size = 4 Then
			' ptSel is passed by reference but only forwarded. The engine stores it with nId and
			' nSub as the selection info.
			Return OblanorSetSelInfo_32(nId, nSub, ptSel)
		Else
			Return OblanorSetSelInfo_64(nId, nSub, ptSel)
		End If
	End Function

	''' <summary>
	''' Ottiene informazioni sull'ultimo oggetto selezionato
	''' </summary>
	''' <param name="nLastId">Id dell'oggetto geometrico</param>
	''' <param name="nLastSub">indice della substruct</param>
	''' <param name="ptLastSel">punto in coord. loc. di selezione</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorGetLastSelInfo(ByRef nLastId As Integer, ByRef nLastSub As Integer, ByRef ptLastSel As Point3d) As Boolean
		If IntPtr.Size = 4 Then
			' All three outputs come from one engine call. When it returns False their values
			' should not be used.
			Return OblanorGetLastSelInfo_32(nLastId, nLastSub, ptLastSel)
		Else
			Return OblanorGetLastSelInfo_64(nLastId, nLastSub, ptLastSel)
		End If
	End Function

	''' <summary>
	''' Ottiene informazioni sull'oggett seleezionato precedente al corrente
	''' </summary>
	''' <param name="nPrevId">Id dell'oggetto geometrico</param>
	''' <param name="nPrevSub">indice della substruct</param>
	''' <param name="ptPrevSel">punto in coord. loc. di selezione</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorGetPrevSelInfo(ByRef nPrevId As Integer, ByRef nPrevSub As Integer, ByRef ptPrevSel As Point3d) As Boolean
		If IntPtr.Size = 4 Then
			' Same contract as OblanorGetLastSelInfo, for the entry before the current one.
			Return OblanorGetPrevSelInfo_32(nPrevId, nPrevSub, ptPrevSel)
		Else
			Return OblanorGetPrevSelInfo_64(nPrevId, nPrevSub, ptPrevSel)
		End If
	End Function

	''' <summary>
	''' Trasla, ruota e scala un oggetto rispetto al riferimento assegnato
	''' </summary>
	''' <param name="nId">Id dell'oggetto geometrico</param>
	''' <param name="frRef">Riferimento</param>
	''' <param name="nRefType">Tipo di riferimento</param>
	''' <returns>Informazione sul risultato (TR_DONE, TR_TOUCHED o TR_NONE)</returns>
	Public Function OblanorTransform(ByVal nId As Integer, ByRef frRef As Frame3d, Optional nRefType As GDB_RT = GDB_RT.LOC) As Integer
		' Unlike the other transforms, this returns an Integer result code (TR_DONE, TR_TOUCHED or
		' TR_NONE), not a Boolean. Callers must compare codes rather than test truth. The frame
		' goes across as origin plus three axes.
		If IntPtr.Size = 4 Then
			Return OblanorTransform_32(nId, frRef.Orig, frRef.VersX, frRef.VersY, frRef.VersZ, nRefType)
		Else
			Return OblanorTransform_64(nId, frRef.Orig, frRef.VersX, frRef.VersY, frRef.VersZ, nRefType)
		End If
	End Function

	''' <summary>
	''' Trasla un oggetto di un vettore rispetto al riferimento assegnato
	''' </summary>
	''' <param name="nId">Id dell'oggetto geometrico</param>
	''' <param name="VtMove">Vettore di traslazione</param>
	''' <param name="nRefType">Tipo di riferimento</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorMove(ByVal nId As Integer, ByRef VtMove As Vector3d, Optional nRefType As GDB_RT = GDB_RT.LOC) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorMove_32(nId, VtMove, nRefType)
		Else
			Return OblanorMove_64(nId, VtMove, nRefType)
		End If
	End Function

	''' <summary>
	''' Ruota un oggetto di un determinato angolo attorno ad un vettore, passante per un punto, rispetto al riferimento assegnato
	''' </summary>
	''' <param name="nId">Id dell'oggetto geometrico</param>
	''' <param name="PtAx">Punto (asse di rotazione)</param>
	''' <param name="VtAx">Vettore (asse di rotazione)</param>
	''' <param name="dAngRotDeg">Angolo di rotazione in gradi sessagesimali</param>
	''' <param name="nRefType">Tipo di riferimento</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorRotate(ByVal nId As Integer, ByRef PtAx As Point3d, ByRef VtAx As Vector3d, ByVal dAngRotDeg As Double, Optional nRefType As GDB_RT = GDB_RT.LOC) As Boolean
		' The angle is in degrees, not radians. For example, 90 gives a quarter turn about the
		' axis through PtAx along VtAx.
		If IntPtr.Size = 4 Then
			Return OblanorRotate_32(nId, PtAx, VtAx, dAngRotDeg, nRefType)
		Else
			Return OblanorRotate_64(nId, PtAx, VtAx, dAngRotDeg, nRefType)
		End If
	End Function

	''' <summary>
	''' Scala un oggetto.
	''' </summary>
	''' <param name="nId">Id dell'oggetto geometrico</param>
	''' <param name="Frame">Riferimento</param>
	''' <param name="dCoeffX">Coefficiente di scala in X locale</param>
	''' <param name="dCoeffY">Coefficiente di scala in Y locale</param>
	''' <param name="dCoeffZ">Coefficiente di scala in Z locale</param>
	''' <param name="nRefType">Tipo di riferimento</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorScale(ByVal nId As Integer, ByVal Frame As Frame3d, ByVal dCoeffX As Double, ByVal dCoeffY As Double, ByVal dCoeffZ As Double, Optional nRefType As GDB_RT = GDB_RT.LOC) As Boolean
		If IntPtr.Size = 4 Then
			' The coefficients apply along the local axes of Frame. For example, 2, 1, 1 doubles
			' the extent along Frame.VersX only, keeping the frame origin fixed.
			Return OblanorScale_32(nId, Frame.Orig, Frame.VersX, Frame.VersY, Frame.VersZ, dCoeffX, dCoeffY, dCoeffZ, nRefType)
		Else
			Return OblanorScale_64(nId, Frame.Orig, Frame.VersX, Frame.VersY, Frame.VersZ, dCoeffX, dCoeffY, dCoeffZ, nRefType)
		End If
	End Function

	''' <summary>
	''' Simmetria rispetto ad un piano di un oggetto.
	''' </summary>
	''' <param name="nId">Id dell'oggetto geometrico</param>
	''' <param name="PtOn">Punto (un punto sul piano di simmetria)</param>
	''' <param name="VtNorm">Vettore (versore normale al piano di simmetria)</param>
	''' <param name="nRefType">Tipo di riferimento</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorMirror(ByVal nId As Integer, ByVal PtOn As Point3d, ByVal VtNorm As Vector3d, Optional nRefType As GDB_RT = GDB_RT.LOC) As Boolean
		If IntPtr.Size = 4 Then
			' VtNorm is the unit normal of the mirror plane through PtOn. A vector of another
			' length is passed as is, with no normalisation here.
			Return OblanorMirror_32(nId, PtOn, VtNorm, nRefType)
		Else
			Return OblanorMirror_64(nId, PtOn, VtNorm, nRefType)
		End If
	End Function

	''' <summary>
	''' Effettua lo stiramento rispetto ad un piano ed in direzione generica di un oggetto.
	''' </summary>
	''' <param name="nId">Id dell'oggetto geometrico</param>
	''' <param name="PtOn">Punto (un punto sul piano di stiramento)</param>
	''' <param name="VtNorm">Vettore (versore normale al piano di stiramento)</param>
	''' <param name="VtDir">Vettore (versore direzione spostamento)</param>
	''' <param name="dCoeff">Coefficiente di stiramento (se &lt;1 assottigliamento)</param>
	''' <param name="nRefType">Tipo di riferimento</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorShear(ByVal nId As Integer, ByVal PtOn As Point3d, ByVal VtNorm As Vector3d, ByVal VtDir As Vector3d, ByVal dCoeff As Double, Optional nRefType As GDB_RT = GDB_RT.LOC) As Boolean
		If IntPtr.Size = 4 Then
			' dCoeff is passed unchanged. For example, a value of 1 keeps the stretch factor
			' neutral, and values below 1 thin the object.
			Return OblanorShear_32(nId, PtOn, VtNorm, VtDir, dCoeff, nRefType)
		Else
			Return OblanorShear_64(nId, PtOn, VtNorm, VtDir, dCoeff, nRefType)
		End If
	End Function

	''' <summary>
	''' Trasla un gruppo di un vettore mantenendo se si vuole la collocazione nel riferimento globale costante
	''' </summary>
	''' <param name="nId">Id dell'oggetto geometrico</param>
	''' <param name="VtMove">Vettore di traslazione</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorMoveGroup(ByVal nId As Integer, ByVal VtMove As Vector3d) As Boolean
		' Group operations take no nRefType. The caller must express the vector in the frame the
		' engine expects for groups.
		If IntPtr.Size = 4 Then
			Return OblanorMoveGroup_32(nId, VtMove)
		Else
			Return OblanorMoveGroup_64(nId, VtMove)
		End If
	End Function

	''' <summary>
	''' Ruota un gruppo di un determinato angolo attorno ad un vettore, passante per un punto, mantenendo se si vuole la collocazione nel riferimento globale costante
	''' </summary>
	''' <param name="nId">Id dell'oggetto geometrico</param>
	''' <param name="PtAx">Punto (asse di rotazione)</param>
	''' <param name="VtAx">Vettore (asse di rotazione)</param>
	''' <param name="dAngRotDeg">Angolo di rotazione in gradi sessagesimali</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorRotateGroup(ByVal nId As Integer, ByVal PtAx As Point3d, ByVal VtAx As Vector3d, ByVal dAngRotDeg As Double) As Boolean
		If IntPtr.Size = 4 Then
			' As with OblanorRotate, the angle is in degrees, and no nRefType is passed.
			Return OblanorRotateGroup_32(nId, PtAx, VtAx, dAngRotDeg)
		Else
			Return OblanorRotateGroup_64(nId, PtAx, VtAx, dAngRotDeg)
		End If
	End Function

	''' <summary>
	''' Scala un gruppo, inteso come insieme di sottogruppi e geometrie.
	''' </summary>
	''' <param name="nId">Id dell'oggetto geometrico</param>
	''' <param name="Frame">Riferimento</param>
	''' <param name="dCoeffX">Coefficiente di scala in X locale</param>
	''' <param name="dCoeffY">Coefficiente di scala in Y locale</param>
	''' <param name="dCoeffZ">Coefficiente di scala in Z locale</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorScaleGroup(ByVal nId As Integer, ByVal Frame As Frame3d, ByVal dCoeffX As Double, ByVal dCoeffY As Double, ByVal dCoeffZ As Double) As Boolean
		If IntPtr.Size = 4 Then
			' The frame is passed as origin plus axes, and the coefficients follow its local X, Y
			' and Z.
			Return OblanorScaleGroup_32(nId, Frame.Orig, Frame.VersX, Frame.VersY, Frame.VersZ, dCoeffX, dCoeffY, dCoeffZ)
		Else
			Return OblanorScaleGroup_64(nId, Frame.Orig, Frame.VersX, Frame.VersY, Frame.VersZ, dCoeffX, dCoeffY, dCoeffZ)
		End If
	End Function

	''' <summary>
	''' Simmetria rispetto ad un piano di un gruppo.
	''' </summary>
	''' <param name="nId">Id dell'oggetto geometrico</param>
	''' <param name="PtOn">Punto (un punto sul piano di simmetria)</param>
	''' <param name="VtNorm">Vettore (versore normale al piano di simmetria)</param>
	''' <returns>Se riuscito</returns>
	Public Function OblanorMirrorGroup(ByVal nId As Integer, ByVal PtOn As Point3d, ByVal VtNorm As Vector3d) As Boolean
		If IntPtr.Size = 4 Then
			Return OblanorMirrorGroup_32(nId, PtOn, VtNorm)
		Else
			Return OblanorMirrorGroup_64(nId, PtOn, VtNorm)
		End If
	End Function

	'-------------------------------------------------------------------------------
	' INTERFACCIA PER CHIAMARE LE FUNZIONI ESTERNE A 32 bit
	'-------------------------------------------------------------------------------
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGroupDump", CallingConvention:=C_nCallConv)>
	Private Function OblanorGroupDump_32(ByVal nId As Integer, ByRef pDump As IntPtr) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGeoObjDump", CallingConvention:=C_nCallConv)>
	Private Function OblanorGeoObjDump_32(ByVal nId As Integer, ByRef pDump As IntPtr) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorSetLevel", CallingConvention:=C_nCallConv)>
	Private Function OblanorSetLevel_32(ByVal nId As Integer, ByVal nLevel As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorRevertLevel", CallingConvention:=C_nCallConv)>
	Private Function OblanorRevertLevel_32(ByVal nId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetLevel", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetLevel_32(ByVal nId As Integer, ByRef nLevel As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetCalcLevel", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetCalcLevel_32(ByVal nId As Integer, ByRef nLevel As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorSetMode", CallingConvention:=C_nCallConv)>
	Private Function OblanorSetMode_32(ByVal nId As Integer, ByVal nMode As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorRevertMode", CallingConvention:=C_nCallConv)>
	Private Function OblanorRevertMode_32(ByVal nId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetMode", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetMode_32(ByVal nId As Integer, ByRef nMode As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetCalcMode", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetCalcMode_32(ByVal nId As Integer, ByRef nMode As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorSetStatus", CallingConvention:=C_nCallConv)>
	Private Function OblanorSetStatus_32(ByVal nId As Integer, ByVal nStat As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorRevertStatus", CallingConvention:=C_nCallConv)>
	Private Function OblanorRevertStatus_32(ByVal nId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetStatus", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetStatus_32(ByVal nId As Integer, ByRef nStat As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetCalcStatus", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetCalcStatus_32(ByVal nId As Integer, ByRef nStat As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorSetMark", CallingConvention:=C_nCallConv)>
	Private Function OblanorSetMark_32(ByVal nId As Integer, ByVal nMark As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorResetMark", CallingConvention:=C_nCallConv)>
	Private Function OblanorResetMark_32(ByVal nId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetMark", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetMark_32(ByVal nId As Integer, ByRef bMark As Boolean) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetCalcMark", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetCalcMark_32(ByVal nId As Integer, ByRef bMark As Boolean) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorSetColor", CallingConvention:=C_nCallConv)>
	Private Function OblanorSetColor_32(ByVal nId As Integer, ByRef ColObj As Color3d, ByVal bSetAlpha As Boolean) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorSetAlpha", CallingConvention:=C_nCallConv)>
	Private Function OblanorSetAlpha_32(ByVal nId As Integer, ByVal nAlpha As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorResetColor", CallingConvention:=C_nCallConv)>
	Private Function OblanorResetColor_32(ByVal nId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetColor", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetColor_32(ByVal nId As Integer, ByRef ColObj As Color3d) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetCalcColor", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetCalcColor_32(ByVal nId As Integer, ByRef ColObj As Color3d) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorSetName", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorSetName_32(ByVal nId As Integer, ByVal sName As String) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetName", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetName_32(ByVal nId As Integer, ByRef pName As IntPtr) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorExistsName", CallingConvention:=C_nCallConv)>
	Private Function OblanorExistsName_32(ByVal nId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorRemoveName", CallingConvention:=C_nCallConv)>
	Private Function OblanorRemoveName_32(ByVal nId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorSetInfo", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorSetInfo_32(ByVal nId As Integer, ByVal sKey As String, ByVal sInfo As String) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorSetInfoBool", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorSetInfoBool_32(ByVal nId As Integer, ByVal sKey As String, ByVal bInfo As Boolean) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorSetInfoInt", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorSetInfoInt_32(ByVal nId As Integer, ByVal sKey As String, ByVal nInfo As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorSetInfoDouble", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorSetInfoDouble_32(ByVal nId As Integer, ByVal sKey As String, ByVal dInfo As Double) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorSetInfoVector", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorSetInfoVector_32(ByVal nId As Integer, ByVal sKey As String, ByRef vtV As Vector3d) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorSetInfoPoint", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorSetInfoPoint_32(ByVal nId As Integer, ByVal sKey As String, ByRef ptP As Point3d) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorSetInfoBBox", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorSetInfoBBox_32(ByVal nId As Integer, ByVal sKey As String, ByRef ptMin As Point3d, ByRef ptMax As Point3d) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorSetInfoFrame", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorSetInfoFrame_32(ByVal nId As Integer, ByVal sKey As String, ByRef ptOrig As Point3d, ByRef vtVersX As Vector3d, ByRef vtVersY As Vector3d, ByRef vtVersZ As Vector3d) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetInfo", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorGetInfo_32(ByVal nId As Integer, ByVal sKey As String, ByRef pInfo As IntPtr) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetInfoBool", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorGetInfoBool_32(ByVal nId As Integer, ByVal sKey As String, ByRef bInfo As Boolean) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetInfoInt", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorGetInfoInt_32(ByVal nId As Integer, ByVal sKey As String, ByRef nInfo As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetInfoDouble", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorGetInfoDouble_32(ByVal nId As Integer, ByVal sKey As String, ByRef dInfo As Double) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetInfoVector", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorGetInfoVector_32(ByVal nId As Integer, ByVal sKey As String, ByRef vtV As Vector3d) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetInfoPoint", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorGetInfoPoint_32(ByVal nId As Integer, ByVal sKey As String, ByRef ptP As Point3d) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetInfoBBox", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorGetInfoBBox_32(ByVal nId As Integer, ByVal sKey As String, ByRef pt1 As Point3d, ByRef pt2 As Point3d) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetInfoFrame", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorGetInfoFrame_32(ByVal nId As Integer, ByVal sKey As String, ByRef pOrig As Point3d, ByRef vtX As Vector3d, ByRef vtY As Vector3d, ByRef vtZ As Vector3d) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetAllInfo", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetAllInfo_32(ByVal nId As Integer, ByRef pInfos As IntPtr) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorExistsInfo", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorExistsInfo_32(ByVal nId As Integer, ByVal sKey As String) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorRemoveInfo", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorRemoveInfo_32(ByVal nId As Integer, ByVal sKey As String) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorSetTextureName", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorSetTextureName_32(ByVal nId As Integer, ByVal sName As String) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorSetTextureFrame", CallingConvention:=C_nCallConv)>
	Private Function OblanorSetTextureFrame_32(ByVal nId As Integer, ByRef ptOrig As Point3d, ByRef vtVersX As Vector3d, ByRef vtVersY As Vector3d, ByRef vtVersZ As Vector3d, ByVal nRefType As GDB_RT) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorRemoveTextureData", CallingConvention:=C_nCallConv)>
	Private Function OblanorRemoveTextureData_32(ByVal nId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetTextureName", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetTextureName_32(ByVal nId As Integer, ByRef pName As IntPtr) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetTextureFrame", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetTextureFrame_32(ByVal nId As Integer, ByVal nRefId As Integer, ByRef pt As Point3d, ByRef vtX As Vector3d, ByRef vtY As Vector3d, ByRef vtZ As Vector3d) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorSetObjFilterForSelect", CallingConvention:=C_nCallConv)>
	Private Function OblanorSetObjFilterForSelect_32(ByVal bZeroDim As Boolean, ByVal bCurve As Boolean, ByVal bSurf As Boolean, ByVal bVolume As Boolean, ByVal bExtra As Boolean) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorSelectObj", CallingConvention:=C_nCallConv)>
	Private Function OblanorSelectObj_32(ByVal nId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorDeselectObj", CallingConvention:=C_nCallConv)>
	Private Function OblanorDeselectObj_32(ByVal nId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorSelectAll", CallingConvention:=C_nCallConv)>
	Private Function OblanorSelectAll_32(ByVal bOnlyIfVisible As Boolean) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorDeselectAll", CallingConvention:=C_nCallConv)>
	Private Function OblanorDeselectAll_32() As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorSelectGroupObjs", CallingConvention:=C_nCallConv)>
	Private Function OblanorSelectGroupObjs_32(ByVal nGroupId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorDeselectGroupObjs", CallingConvention:=C_nCallConv)>
	Private Function OblanorDeselectGroupObjs_32(ByVal nGroupId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorIsSelectedObj", CallingConvention:=C_nCallConv)>
	Private Function OblanorIsSelectedObj_32(ByVal nId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetSelectedObjCount", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetSelectedObjCount_32() As Integer
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetFirstSelectedObj", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetFirstSelectedObj_32() As Integer
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetNextSelectedObj", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetNextSelectedObj_32() As Integer
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetLastSelectedObj", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetLastSelectedObj_32() As Integer
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetPrevSelectedObj", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetPrevSelectedObj_32() As Integer
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorSetSelInfo", CallingConvention:=C_nCallConv)>
	Private Function OblanorSetSelInfo_32(ByVal nId As Integer, ByVal nSub As Integer, ByRef ptSel As Point3d) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetLastSelInfo", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetLastSelInfo_32(ByRef nLastId As Integer, ByRef nLastSub As Integer, ByRef ptLastSel As Point3d) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorGetPrevSelInfo", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetPrevSelInfo_32(ByRef nPrevId As Integer, ByRef nPrevSub As Integer, ByRef ptPrevSel As Point3d) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorTransform", CallingConvention:=C_nCallConv)>
	Private Function OblanorTransform_32(ByVal nId As Integer, ByRef ptOrig As Point3d, ByRef vtVersX As Vector3d, ByRef vtVersY As Vector3d, ByRef vtVersZ As Vector3d, ByVal nRefType As GDB_RT) As Integer
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorMove", CallingConvention:=C_nCallConv)>
	Private Function OblanorMove_32(ByVal nId As Integer, ByRef VtMove As Vector3d, ByVal nRefType As GDB_RT) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorRotate", CallingConvention:=C_nCallConv)>
	Private Function OblanorRotate_32(ByVal nId As Integer, ByRef PtAx As Point3d, ByRef VtAx As Vector3d, ByVal dAngRotDeg As Double, ByVal nRefType As GDB_RT) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorScale", CallingConvention:=C_nCallConv)>
	Private Function OblanorScale_32(ByVal nId As Integer, ByRef ptOrig As Point3d, ByRef vtVersX As Vector3d, ByRef vtVersY As Vector3d, ByRef vtVersZ As Vector3d, ByVal dCoeffX As Double, ByVal dCoeffY As Double, ByVal dCoeffZ As Double, ByVal nRefType As GDB_RT) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorMirror", CallingConvention:=C_nCallConv)>
	Private Function OblanorMirror_32(ByVal nId As Integer, ByRef PtOn As Point3d, ByRef VtNorm As Vector3d, ByVal nRefType As GDB_RT) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorShear", CallingConvention:=C_nCallConv)>
	Private Function OblanorShear_32(ByVal nId As Integer, ByRef PtOn As Point3d, ByRef VtNorm As Vector3d, ByRef VtDir As Vector3d, ByVal dCoeff As Double, ByVal nRefType As GDB_RT) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorMoveGroup", CallingConvention:=C_nCallConv)>
	Private Function OblanorMoveGroup_32(ByVal nId As Integer, ByRef VtMove As Vector3d) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorRotateGroup", CallingConvention:=C_nCallConv)>
	Private Function OblanorRotateGroup_32(ByVal nId As Integer, ByRef PtAx As Point3d, ByRef VtAx As Vector3d, ByVal dAngRotDeg As Double) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorScaleGroup", CallingConvention:=C_nCallConv)>
	Private Function OblanorScaleGroup_32(ByVal nId As Integer, ByRef ptOrig As Point3d, ByRef vtVersX As Vector3d, ByRef vtVersY As Vector3d, ByRef vtVersZ As Vector3d, ByVal dCoeffX As Double, ByVal dCoeffY As Double, ByVal dCoeffZ As Double) As Boolean
	End Function
	<DllImport(C_sDllEgn, EntryPoint:="OblanorMirrorGroup", CallingConvention:=C_nCallConv)>
	Private Function OblanorMirrorGroup_32(ByVal nId As Integer, ByRef PtOn As Point3d, ByRef VtNorm As Vector3d) As Boolean
	End Function
	'-------------------------------------------------------------------------------
	' INTERFACCIA PER CHIAMARE LE FUNZIONI ESTERNE A 64 bit
	'-------------------------------------------------------------------------------
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGroupDump", CallingConvention:=C_nCallConv)>
	Private Function OblanorGroupDump_64(ByVal nId As Integer, ByRef pDump As IntPtr) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGeoObjDump", CallingConvention:=C_nCallConv)>
	Private Function OblanorGeoObjDump_64(ByVal nId As Integer, ByRef pDump As IntPtr) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorSetLevel", CallingConvention:=C_nCallConv)>
	Private Function OblanorSetLevel_64(ByVal nId As Integer, ByVal nLevel As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorRevertLevel", CallingConvention:=C_nCallConv)>
	Private Function OblanorRevertLevel_64(ByVal nId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetLevel", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetLevel_64(ByVal nId As Integer, ByRef nLevel As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetCalcLevel", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetCalcLevel_64(ByVal nId As Integer, ByRef nLevel As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorSetMode", CallingConvention:=C_nCallConv)>
	Private Function OblanorSetMode_64(ByVal nId As Integer, ByVal nMode As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorRevertMode", CallingConvention:=C_nCallConv)>
	Private Function OblanorRevertMode_64(ByVal nId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetMode", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetMode_64(ByVal nId As Integer, ByRef nMode As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetCalcMode", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetCalcMode_64(ByVal nId As Integer, ByRef nMode As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorSetStatus", CallingConvention:=C_nCallConv)>
	Private Function OblanorSetStatus_64(ByVal nId As Integer, ByVal nStat As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorRevertStatus", CallingConvention:=C_nCallConv)>
	Private Function OblanorRevertStatus_64(ByVal nId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetStatus", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetStatus_64(ByVal nId As Integer, ByRef nStat As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetCalcStatus", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetCalcStatus_64(ByVal nId As Integer, ByRef nStat As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorSetMark", CallingConvention:=C_nCallConv)>
	Private Function OblanorSetMark_64(ByVal nId As Integer, ByVal nMark As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorResetMark", CallingConvention:=C_nCallConv)>
	Private Function OblanorResetMark_64(ByVal nId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetMark", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetMark_64(ByVal nId As Integer, ByRef bMark As Boolean) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetCalcMark", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetCalcMark_64(ByVal nId As Integer, ByRef bMark As Boolean) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorSetColor", CallingConvention:=C_nCallConv)>
	Private Function OblanorSetColor_64(ByVal nId As Integer, ByRef ColObj As Color3d, ByVal bSetAlpha As Boolean) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorSetAlpha", CallingConvention:=C_nCallConv)>
	Private Function OblanorSetAlpha_64(ByVal nId As Integer, ByVal nAlpha As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorResetColor", CallingConvention:=C_nCallConv)>
	Private Function OblanorResetColor_64(ByVal nId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetColor", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetColor_64(ByVal nId As Integer, ByRef ColObj As Color3d) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetCalcColor", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetCalcColor_64(ByVal nId As Integer, ByRef ColObj As Color3d) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorSetName", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorSetName_64(ByVal nId As Integer, ByVal sName As String) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetName", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetName_64(ByVal nId As Integer, ByRef pName As IntPtr) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorExistsName", CallingConvention:=C_nCallConv)>
	Private Function OblanorExistsName_64(ByVal nId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorRemoveName", CallingConvention:=C_nCallConv)>
	Private Function OblanorRemoveName_64(ByVal nId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorSetInfo", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorSetInfo_64(ByVal nId As Integer, ByVal sKey As String, ByVal sInfo As String) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorSetInfoBool", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorSetInfoBool_64(ByVal nId As Integer, ByVal sKey As String, ByVal bInfo As Boolean) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorSetInfoInt", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorSetInfoInt_64(ByVal nId As Integer, ByVal sKey As String, ByVal nInfo As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorSetInfoDouble", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorSetInfoDouble_64(ByVal nId As Integer, ByVal sKey As String, ByVal dInfo As Double) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorSetInfoVector", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorSetInfoVector_64(ByVal nId As Integer, ByVal sKey As String, ByRef vtV As Vector3d) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorSetInfoPoint", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorSetInfoPoint_64(ByVal nId As Integer, ByVal sKey As String, ByRef ptP As Point3d) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorSetInfoBBox", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorSetInfoBBox_64(ByVal nId As Integer, ByVal sKey As String, ByRef ptMin As Point3d, ByRef ptMax As Point3d) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorSetInfoFrame", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorSetInfoFrame_64(ByVal nId As Integer, ByVal sKey As String, ByRef ptOrig As Point3d, ByRef vtVersX As Vector3d, ByRef vtVersY As Vector3d, ByRef vtVersZ As Vector3d) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetInfo", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorGetInfo_64(ByVal nId As Integer, ByVal sKey As String, ByRef pInfo As IntPtr) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetInfoBool", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorGetInfoBool_64(ByVal nId As Integer, ByVal sKey As String, ByRef bInfo As Boolean) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetInfoInt", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorGetInfoInt_64(ByVal nId As Integer, ByVal sKey As String, ByRef nInfo As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetInfoDouble", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorGetInfoDouble_64(ByVal nId As Integer, ByVal sKey As String, ByRef dInfo As Double) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetInfoVector", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorGetInfoVector_64(ByVal nId As Integer, ByVal sKey As String, ByRef vtV As Vector3d) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetInfoPoint", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorGetInfoPoint_64(ByVal nId As Integer, ByVal sKey As String, ByRef ptP As Point3d) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetInfoBBox", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorGetInfoBBox_64(ByVal nId As Integer, ByVal sKey As String, ByRef pt1 As Point3d, ByRef pt2 As Point3d) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetInfoFrame", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorGetInfoFrame_64(ByVal nId As Integer, ByVal sKey As String, ByRef pOrig As Point3d, ByRef vtX As Vector3d, ByRef vtY As Vector3d, ByRef vtZ As Vector3d) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetAllInfo", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetAllInfo_64(ByVal nId As Integer, ByRef pInfos As IntPtr) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorExistsInfo", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorExistsInfo_64(ByVal nId As Integer, ByVal sKey As String) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorRemoveInfo", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorRemoveInfo_64(ByVal nId As Integer, ByVal sKey As String) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorSetTextureName", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
	Private Function OblanorSetTextureName_64(ByVal nId As Integer, ByVal sName As String) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorSetTextureFrame", CallingConvention:=C_nCallConv)>
	Private Function OblanorSetTextureFrame_64(ByVal nId As Integer, ByRef ptOrig As Point3d, ByRef vtVersX As Vector3d, ByRef vtVersY As Vector3d, ByRef vtVersZ As Vector3d, ByVal nRefType As GDB_RT) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorRemoveTextureData", CallingConvention:=C_nCallConv)>
	Private Function OblanorRemoveTextureData_64(ByVal nId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetTextureName", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetTextureName_64(ByVal nId As Integer, ByRef pName As IntPtr) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetTextureFrame", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetTextureFrame_64(ByVal nId As Integer, ByVal nRefId As Integer, ByRef pt As Point3d, ByRef vtX As Vector3d, ByRef vtY As Vector3d, ByRef vtZ As Vector3d) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorSetObjFilterForSelect", CallingConvention:=C_nCallConv)>
	Private Function OblanorSetObjFilterForSelect_64(ByVal bZeroDim As Boolean, ByVal bCurve As Boolean, ByVal bSurf As Boolean, ByVal bVolume As Boolean, ByVal bExtra As Boolean) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorSelectObj", CallingConvention:=C_nCallConv)>
	Private Function OblanorSelectObj_64(ByVal nId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorDeselectObj", CallingConvention:=C_nCallConv)>
	Private Function OblanorDeselectObj_64(ByVal nId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorSelectAll", CallingConvention:=C_nCallConv)>
	Private Function OblanorSelectAll_64(ByVal bOnlyIfVisible As Boolean) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorDeselectAll", CallingConvention:=C_nCallConv)>
	Private Function OblanorDeselectAll_64() As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorSelectGroupObjs", CallingConvention:=C_nCallConv)>
	Private Function OblanorSelectGroupObjs_64(ByVal nGroupId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorDeselectGroupObjs", CallingConvention:=C_nCallConv)>
	Private Function OblanorDeselectGroupObjs_64(ByVal nGroupId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorIsSelectedObj", CallingConvention:=C_nCallConv)>
	Private Function OblanorIsSelectedObj_64(ByVal nId As Integer) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetSelectedObjCount", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetSelectedObjCount_64() As Integer
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetFirstSelectedObj", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetFirstSelectedObj_64() As Integer
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetNextSelectedObj", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetNextSelectedObj_64() As Integer
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetLastSelectedObj", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetLastSelectedObj_64() As Integer
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetPrevSelectedObj", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetPrevSelectedObj_64() As Integer
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorSetSelInfo", CallingConvention:=C_nCallConv)>
	Private Function OblanorSetSelInfo_64(ByVal nId As Integer, ByVal nSub As Integer, ByRef ptSel As Point3d) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetLastSelInfo", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetLastSelInfo_64(ByRef nLastId As Integer, ByRef nLastSub As Integer, ByRef ptLastSel As Point3d) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorGetPrevSelInfo", CallingConvention:=C_nCallConv)>
	Private Function OblanorGetPrevSelInfo_64(ByRef nPrevId As Integer, ByRef nPrevSub As Integer, ByRef ptPrevSel As Point3d) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorTransform", CallingConvention:=C_nCallConv)>
	Private Function OblanorTransform_64(ByVal nId As Integer, ByRef ptOrig As Point3d, ByRef vtVersX As Vector3d, ByRef vtVersY As Vector3d, ByRef vtVersZ As Vector3d, ByVal nRefType As GDB_RT) As Integer
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorMove", CallingConvention:=C_nCallConv)>
	Private Function OblanorMove_64(ByVal nId As Integer, ByRef VtMove As Vector3d, ByVal nRefType As GDB_RT) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorRotate", CallingConvention:=C_nCallConv)>
	Private Function OblanorRotate_64(ByVal nId As Integer, ByRef PtAx As Point3d, ByRef VtAx As Vector3d, ByVal dAngRotDeg As Double, ByVal nRefType As GDB_RT) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorScale", CallingConvention:=C_nCallConv)>
	Private Function OblanorScale_64(ByVal nId As Integer, ByRef ptOrig As Point3d, ByRef vtVersX As Vector3d, ByRef vtVersY As Vector3d, ByRef vtVersZ As Vector3d, ByVal dCoeffX As Double, ByVal dCoeffY As Double, ByVal dCoeffZ As Double, ByVal nRefType As GDB_RT) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorMirror", CallingConvention:=C_nCallConv)>
	Private Function OblanorMirror_64(ByVal nId As Integer, ByRef PtOn As Point3d, ByRef VtNorm As Vector3d, ByVal nRefType As GDB_RT) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorShear", CallingConvention:=C_nCallConv)>
	Private Function OblanorShear_64(ByVal nId As Integer, ByRef PtOn As Point3d, ByRef VtNorm As Vector3d, ByRef VtDir As Vector3d, ByVal dCoeff As Double, ByVal nRefType As GDB_RT) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorMoveGroup", CallingConvention:=C_nCallConv)>
	Private Function OblanorMoveGroup_64(ByVal nId As Integer, ByRef VtMove As Vector3d) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorRotateGroup", CallingConvention:=C_nCallConv)>
	Private Function OblanorRotateGroup_64(ByVal nId As Integer, ByRef PtAx As Point3d, ByRef VtAx As Vector3d, ByVal dAngRotDeg As Double) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorScaleGroup", CallingConvention:=C_nCallConv)>
	Private Function OblanorScaleGroup_64(ByVal nId As Integer, ByRef ptOrig As Point3d, ByRef vtVersX As Vector3d, ByRef vtVersY As Vector3d, ByRef vtVersZ As Vector3d, ByVal dCoeffX As Double, ByVal dCoeffY As Double, ByVal dCoeffZ As Double) As Boolean
	End Function
	<DllImport(C_sDllEgn64, EntryPoint:="OblanorMirrorGroup", CallingConvention:=C_nCallConv)>
	Private Function OblanorMirrorGroup_64(ByVal nId As Integer, ByRef PtOn As Point3d, ByRef VtNorm As Vector3d) As Boolean
	End Function

End Module
