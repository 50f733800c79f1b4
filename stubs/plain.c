/*
 * Plain answers of the kernel's stand-in (see kernel.c): rendering and picking, the geometry the
 * real kernel would compute, foreign formats, machining, tools, simulation, nesting, beams and
 * kinematics. Each entry point answers neutrally (False, -1 for an id, 0 for a count, empty text;
 * an out string is set to NULL), so that the project's own error paths run.
 */
#include "kernel.h"

int32_t OblanorAddCurveCompoArc2P(int32_t nId, double *PtMid, double *PtNew, int32_t bEndVsStart, int32_t nRefType) { return FALSE; }
int32_t OblanorAddCurveCompoArcTg(int32_t nId, double *PtNew, int32_t bEndVsStart, int32_t nRefType) { return FALSE; }
int32_t OblanorAddCurveCompoJoint(int32_t nId, double dU) { return FALSE; }
int32_t OblanorAddCurveCompoLine(int32_t nId, double *PtNew, int32_t bEndVsStart, int32_t nRefType) { return FALSE; }
int32_t OblanorAddFixture(const uint16_t *sName, double *ptPos, double dAngRotDeg, double dMov) { return -1; }
int32_t OblanorAddMachGroup(const uint16_t *sName, const uint16_t *sMachineName) { return -1; }
int32_t OblanorAddMachining(const uint16_t *sName, const uint16_t *sMachining) { return -1; }
int32_t OblanorAddPartToRawPart(int32_t nPartId, double *ptPos, int32_t nRawId) { return FALSE; }
int32_t OblanorAddPhase(void) { return -1; }
int32_t OblanorAddPhoto(const uint16_t *sName, const uint16_t *sFile, double *ptOri, double *ptCen, double dMMxPix, int32_t nParentId, double *ptMin, double *ptMax) { return -1; }
int32_t OblanorAddPhoto2(const uint16_t *sName, const uint16_t *sFile, double *ptOri, double *ptCen, double dDimX, double dDimY, int32_t nParentId, double *ptMin, double *ptMax) { return -1; }
int32_t OblanorAddPicture(int32_t nParentId, const uint16_t *sName, const uint16_t *sFile, double dDimX, double dDimY, int32_t nRefType) { return -1; }
int32_t OblanorAddRawPart(double *ptOrig, double dLength, double dWidth, double dHeight, int32_t *Color) { return -1; }
int32_t OblanorAdjustFlatPart(int32_t nPartId) { return FALSE; }
int32_t OblanorAdjustFlatPartLayer(int32_t nLayerId) { return FALSE; }
int32_t OblanorAdjustFlatParts(void) { return FALSE; }
int32_t OblanorAdjustOperationPhase(int32_t nId) { return FALSE; }
int32_t OblanorAdvancedImport(const uint16_t *sFilePath, double dLinTol, int32_t nFlag) { return FALSE; }
int32_t OblanorAlignPartClusterOnCollision(int32_t *vId, int32_t nVIdCount, int32_t bReducedCut, int32_t *bMoved) { return FALSE; }
int32_t OblanorApplyAllMachinings(int32_t bRecalc, int32_t bStopOnFirstErr, void **ptr) { *ptr = NULL; return FALSE; }
int32_t OblanorApplyMachining(int32_t bRecalc) { return FALSE; }
int32_t OblanorApproxCurve(int32_t nId, int32_t nApprType, double dLinTol) { return FALSE; }
int32_t OblanorApproxSurface(int32_t nId, double dLinTol) { return FALSE; }
int32_t OblanorArcAngCenter(int32_t nId, double *dAngDeg) { return FALSE; }
int32_t OblanorArcDeltaN(int32_t nId, double *dDeltaN) { return FALSE; }
int32_t OblanorArcNormVersor(int32_t nId, int32_t nRefId, double *VtNorm) { return FALSE; }
int32_t OblanorArcRadius(int32_t nId, double *dRad) { return FALSE; }
int32_t OblanorAtParamPoint(int32_t nId, double dU, int32_t nRefId, double *PtP) { return FALSE; }
int32_t OblanorAtParamVector(int32_t nId, double dU, int32_t nSide, int32_t nRefId, double *VtV) { return FALSE; }
int32_t OblanorAutomaticPackParts(int32_t *MyId, int32_t nMyIdCount, int32_t bMinimizeOnXvsY, int32_t bReducedCut, int32_t bGuillotineMode, int32_t nMaxTime) { return FALSE; }
int32_t OblanorBeamAddProcess(int32_t nGroup, int32_t nProc, int32_t nSide, const uint16_t *sDes, int32_t nProcId, double *ptOrig, double *vtVersX, double *vtVersY, double *vtVersZ, int32_t nVParCount, double *vPar, const uint16_t *sPar, const uint16_t *sUAtts, int32_t nCrvId, int32_t nCrv2Id, int32_t bUpdate) { return -1; }
int32_t OblanorBeamCalcAllSolids(int32_t bShow, int32_t bRecalc) { return FALSE; }
int32_t OblanorBeamCalcSolid(int32_t nPartId, int32_t bRecalc) { return FALSE; }
int32_t OblanorBeamCreatePart(void) { return -1; }
int32_t OblanorBeamEnableProcess(int32_t nGeomId, int32_t bEnable, int32_t bUpdate) { return FALSE; }
int32_t OblanorBeamErasePart(void) { return FALSE; }
int32_t OblanorBeamEraseProcess(int32_t nGeomId, int32_t bUpdate) { return FALSE; }
int32_t OblanorBeamGetBuildingIsOn(int32_t nAssGrpId) { return FALSE; }
int32_t OblanorBeamGetSideData(int32_t nSide, double *ptOri, double *vtLen, double *vtTkt, double *vtDir, double *dLength, double *dWidth, double *dHeight) { return FALSE; }
int32_t OblanorBeamGetSolid(int32_t nPartId) { return -1; }
int32_t OblanorBeamModifyProcess(int32_t nGeomId, int32_t nGroup, int32_t nProc, int32_t nSide, const uint16_t *sDes, int32_t nProcId, double *ptOrig, double *vtVersX, double *vtVersY, double *vtVersZ, int32_t nVParCount, double *vPar, const uint16_t *sPar, const uint16_t *sUAtts, int32_t nCrvId, int32_t nCrv2Id, int32_t bUpdate) { return -1; }
int32_t OblanorBeamSetFlag(int32_t nFlag) { return FALSE; }
int32_t OblanorBeamSetPart(int32_t nPartId) { return FALSE; }
int32_t OblanorBeamSetPartBox(double dLength, double dHeight, double dWidth, int32_t bUpdate) { return FALSE; }
int32_t OblanorBeamSetPartCount(int32_t nCount) { return FALSE; }
int32_t OblanorBeamSetPartName(const uint16_t *sName) { return FALSE; }
int32_t OblanorBeamSetPartProdNbr(int32_t nProdNbr) { return FALSE; }
int32_t OblanorBeamShowAllSolids(int32_t bShow) { return FALSE; }
int32_t OblanorBeamShowBuilding(int32_t nAssGrpId, int32_t bShow) { return FALSE; }
int32_t OblanorBeamShowFacesName(int32_t bShow) { return FALSE; }
int32_t OblanorBeamShowLoadingSide(int32_t bShow, int32_t bFromLeft) { return FALSE; }
int32_t OblanorBeamShowSolid(int32_t nPartId, int32_t bShow) { return FALSE; }
int32_t OblanorBeamUpdatePart(void) { return FALSE; }
int32_t OblanorCalcFlatPartDownRegion(int32_t nPartId, double dH) { return FALSE; }
int32_t OblanorCalcFlatPartUpRegion(int32_t nPartId, int32_t bCalc) { return FALSE; }
int32_t OblanorCenterPoint(int32_t nId, int32_t nRefId, double *PtP) { return FALSE; }
int32_t OblanorCentroid(int32_t nId, int32_t nRefId, double *PtP) { return FALSE; }
int32_t OblanorChangeClosedCurveStartPoint(int32_t nId, double *PtStart, int32_t nRefType) { return FALSE; }
int32_t OblanorChangeMachGroupName(int32_t nMGroupId, const uint16_t *sNewName) { return -1; }
int32_t OblanorChangeOperationPhase(int32_t nId, int32_t nNewPhase) { return FALSE; }
int32_t OblanorChangePhotoCenterAsFlatScan(int32_t nId) { return FALSE; }
int32_t OblanorChangePhotoPath(int32_t nId, const uint16_t *sFile) { return FALSE; }
int32_t OblanorChangePreviewMachiningToolShow(int32_t nLookFlag) { return FALSE; }
int32_t OblanorChangeTable(const uint16_t *sTable, int32_t bUpdateDisp) { return FALSE; }
int32_t OblanorChangeTextFont(int32_t nId, const uint16_t *sNewFont) { return FALSE; }
int32_t OblanorChangeTextHeight(int32_t nId, double dNewH) { return FALSE; }
int32_t OblanorChangeTextItalic(int32_t nId, int32_t bNewItalic) { return FALSE; }
int32_t OblanorChangeTextureDimensions(const uint16_t *sName, double dDimX, double dDimY) { return FALSE; }
int32_t OblanorChangeVectorBase(int32_t nId, double *PtBase, int32_t nRefType) { return FALSE; }
int32_t OblanorCloseCurveCompo(int32_t nId) { return FALSE; }
int32_t OblanorClosedCurveClassify(int32_t nId1, int32_t nId2) { return -1; }
int32_t OblanorCopyCompoSubCurve(int32_t nId, int32_t nSubCrvToCopy, int32_t nParentId) { return -1; }
int32_t OblanorCopyEx(int32_t nSouCtx, int32_t nId, int32_t nDestCtx, int32_t nRefId, int32_t nSonBeforeAfter) { return -1; }
int32_t OblanorCopyGlobEx(int32_t nSouCtx, int32_t nId, int32_t nDestCtx, int32_t nRefId, int32_t nSonBeforeAfter) { return -1; }
int32_t OblanorCopyMachGroup(const uint16_t *sSouName, const uint16_t *sName) { return -1; }
int32_t OblanorCopyMachining(const uint16_t *sName, const uint16_t *sSouName) { return -1; }
int32_t OblanorCopyParamRange(int32_t nId, double dUStart, double dUEnd, int32_t nParentId) { return -1; }
int32_t OblanorCopySurfTmFacet(int32_t nId, int32_t nFacet, int32_t nDestGrpId) { return -1; }
int32_t OblanorCreateAdjustFlatParts(int32_t nType, double dToler) { return FALSE; }
int32_t OblanorCreateCurveChamfer(int32_t nParentId, int32_t nCrv1, double *PtNear1, int32_t nCrv2, double *PtNear2, double dDist, int32_t bTrimExt, int32_t nRefType) { return -1; }
int32_t OblanorCreateCurveCompoByChain(int32_t nParentId, int32_t nNumCrv, int32_t *nCrvId, double *PtNearStart, int32_t bCrvErase, int32_t nRefType) { return -1; }
int32_t OblanorCreateCurveCompoByReorder(int32_t nParentId, int32_t nNumCrv, int32_t *nCrvId, double *PtNearStart, int32_t bCrvErase, int32_t nRefType) { return -1; }
int32_t OblanorCreateCurveFillet(int32_t nParentId, int32_t nCrv1, double *PtNear1, int32_t nCrv2, double *PtNear2, double dRad, int32_t bTrimExt, int32_t nRefType) { return -1; }
int32_t OblanorCreateDamagedRegion(int32_t nParentId, int32_t nDmgCrvId) { return FALSE; }
int32_t OblanorCreateDiametralDimension(int32_t nParentId, int32_t nCrvId, double *ptDim, const uint16_t *sText, int32_t nRefType) { return -1; }
int32_t OblanorCreateFlatParts(int32_t nType, double dToler) { return FALSE; }
int32_t OblanorCreateMachining(const uint16_t *sName, int32_t nType, const uint16_t *sTool) { return -1; }
int32_t OblanorCreateOutRegion(int32_t nParentId, int32_t nOutCrvId) { return FALSE; }
int32_t OblanorCreateOutRegionRectangle(int32_t nParentId, double dXmin, double dYmin, double dXmax, double dYmax, double dZ) { return FALSE; }
int32_t OblanorCreateRadialDimension(int32_t nParentId, int32_t nCrvId, double *ptDim, const uint16_t *sText, int32_t nRefType) { return -1; }
int32_t OblanorCreateReferenceRegion(int32_t nParentId, int32_t nOutCrvId, int32_t bBottomUp) { return FALSE; }
int32_t OblanorCreateSurfFlatRegion(int32_t nParentId, int32_t nCrvIdCount, int32_t *nCrvId) { return -1; }
int32_t OblanorCreateSurfTmByExtrusion(int32_t nParentId, int32_t nNumCrv, int32_t *nCrvId, double *VtExtr, double dLinTol, int32_t nRefType) { return -1; }
int32_t OblanorCreateSurfTmByFlatContour(int32_t nParentId, int32_t nCrvId, double dLinTol) { return -1; }
int32_t OblanorCreateSurfTmByRegion(int32_t nParentId, int32_t nCrvIdCount, int32_t *nCrvId, double dLinTol) { return -1; }
int32_t OblanorCreateSurfTmByRegionExtrusion(int32_t nParentId, int32_t nNumCrv, int32_t *nCrvId, double *VtExtr, double dLinTol, int32_t nRefType) { return -1; }
int32_t OblanorCreateSurfTmByRevolve(int32_t nParentId, int32_t nCrvId, double *PtAx, double *VtAx, int32_t bCapEnds, double dLinTol, int32_t nRefType) { return -1; }
int32_t OblanorCreateSurfTmByScrewing(int32_t nParentId, int32_t nCrvId, double *PtAx, double *VtAx, double dAngRotDeg, double dMove, int32_t bCapEnds, double dLinTol, int32_t nRefType) { return -1; }
int32_t OblanorCreateSurfTmBySewing(int32_t nParentId, int32_t nNumSrf, int32_t *nSrfId, int32_t bSrfErase) { return -1; }
int32_t OblanorCreateSurfTmByTriangles(int32_t nParentId, int32_t nNumSrf, int32_t *nSrfId, int32_t bSrfErase) { return -1; }
int32_t OblanorCreateSurfTmRuled(int32_t nParentId, int32_t nCrvId1, int32_t nCrvId2, int32_t nType, double dLinTol) { return -1; }
int32_t OblanorCreateSurfTmSwept(int32_t nParentId, int32_t nSectId, int32_t nGuideId, double *VtAx, int32_t bCapEnds, double dLinTol, int32_t nRefType) { return -1; }
int32_t OblanorCurveArea(int32_t nId, double *VtN, double *dDist, double *dArea) { return FALSE; }
int32_t OblanorCurveAreaXY(int32_t nId, double *dArea) { return FALSE; }
int32_t OblanorCurveDomain(int32_t nId, double *dStart, double *dEnd) { return FALSE; }
int32_t OblanorCurveExtrusion(int32_t nId, int32_t nRefId, double *VtExtr) { return FALSE; }
int32_t OblanorCurveIsACircle(int32_t nId, double dToler, double *ptP, double *vtN, double *dRad, int32_t *bCCW) { return FALSE; }
int32_t OblanorCurveIsARectangle(int32_t nId, double dToler, double *ptP, double *vtL1, double *vtL2) { return FALSE; }
int32_t OblanorCurveIsATrapezoid(int32_t nId, double dToler, double *ptP, double *vtB1, double *vtL1, double *vtB2) { return FALSE; }
int32_t OblanorCurveIsClosed(int32_t nId) { return FALSE; }
int32_t OblanorCurveIsFlat(int32_t nId, int32_t bUseExtrusion, double dToler, double *VtN, double *dDist) { return FALSE; }
int32_t OblanorCurveLength(int32_t nId, double *dLen) { return FALSE; }
int32_t OblanorCurveLengthAtPoint(int32_t nId, double *ptOn, double dExtend, double *dLen) { return FALSE; }
int32_t OblanorCurveMinAreaRectangleXY(int32_t nId, int32_t nRefId, double *ptO, double *vtI, double *vtJ, double *vtK, double *dDimX, double *dDimY) { return FALSE; }
int32_t OblanorCurveNearestExtremityToPoint(int32_t nId, double *ptP, int32_t *bStart) { return FALSE; }
int32_t OblanorCurveParamAtLength(int32_t nId, double dLen, double *dU) { return FALSE; }
int32_t OblanorCurveSelfIntersCount(int32_t nId, int32_t *nCount) { return FALSE; }
int32_t OblanorCurveThickness(int32_t nId, double *dThick) { return FALSE; }
int32_t OblanorCurveWithRegionClassify(int32_t nCurveId, int32_t nRegionId) { return -1; }
int32_t OblanorCutSurfTmClosedCurve(int32_t nSurfId, int32_t nCurveId, int32_t bSaveOnEq) { return FALSE; }
int32_t OblanorCutSurfTmPlane(int32_t nId, double *PtOn, double *vtN, int32_t bSaveOnEq, int32_t nRefType) { return FALSE; }
void OblanorDisableCommandLogger(void) {}
int32_t OblanorDraw(void) { return FALSE; }
int32_t OblanorDuploCount(int32_t nSouId, int32_t *nCount) { return FALSE; }
int32_t OblanorDuploGetLocked(int32_t nDupId, int32_t *bLocked) { return FALSE; }
int32_t OblanorDuploGetModified(int32_t nSouId, int32_t *bModif) { return FALSE; }
int32_t OblanorDuploGetOriginal(int32_t nDupId) { return -1; }
int32_t OblanorDuploInRawCount(int32_t nSouId, int32_t *nCount) { return FALSE; }
int32_t OblanorDuploList(int32_t nSouId, void **ip, int32_t *nCount) { *ip = NULL; return FALSE; }
int32_t OblanorDuploNew(int32_t nSouId) { return -1; }
int32_t OblanorDuploResetLocked(int32_t nDupId) { return FALSE; }
int32_t OblanorDuploSetLocked(int32_t nDupId) { return FALSE; }
int32_t OblanorDuploSetModified(int32_t nSouId) { return FALSE; }
int32_t OblanorDuploUpdate(int32_t nSouId) { return FALSE; }
int32_t OblanorDuploWithoutRawList(void **ip, int32_t *nCount) { *ip = NULL; return FALSE; }
void OblanorEnableCommandLogger(void) {}
int32_t OblanorEndVector(int32_t nId, int32_t nRefId, double *VtV) { return FALSE; }
int32_t OblanorEraseCurrSetup(void) { return FALSE; }
int32_t OblanorEstimate(const uint16_t *sEstFile, const uint16_t *sInfo) { return FALSE; }
int32_t OblanorExplodeCurveCompo(int32_t nId, int32_t *nCount) { return -1; }
int32_t OblanorExplodeSurface(int32_t nId, int32_t *nCount) { return -1; }
int32_t OblanorExplodeText(int32_t nId, int32_t *nCount) { return -1; }
int32_t OblanorExplodeVolume(int32_t nId, int32_t *nCount) { return -1; }
int32_t OblanorExport3MF(int32_t nId, const uint16_t *sFilePath, int32_t nFilter) { return FALSE; }
int32_t OblanorExport3dm(int32_t nId, const uint16_t *sFilePath, int32_t nFilter) { return FALSE; }
int32_t OblanorExportDxf(int32_t nId, const uint16_t *sFilePath, int32_t nFlag, int32_t nFilter) { return FALSE; }
int32_t OblanorExportStl(int32_t nId, const uint16_t *sFilePath, int32_t nFilter) { return FALSE; }
int32_t OblanorExportSvg(int32_t nId, const uint16_t *sFilePath, int32_t nFilter) { return FALSE; }
int32_t OblanorExportThreeJS(int32_t nId, const uint16_t *sFilePath, int32_t nFilter) { return FALSE; }
int32_t OblanorExtendCurveEndByLen(int32_t nId, double dLen) { return FALSE; }
int32_t OblanorExtendCurveStartByLen(int32_t nId, double dLen) { return FALSE; }
int32_t OblanorExtractSurfBezierLoops(int32_t nId, int32_t nDestGrpId, int32_t *nCount) { return -1; }
int32_t OblanorExtractSurfFrChunkLoops(int32_t nId, int32_t nChunk, int32_t nDestGrpId, int32_t *nCount) { return -1; }
int32_t OblanorExtractSurfTmFacetLoops(int32_t nId, int32_t nFacet, int32_t nDestGrpId, int32_t *nCount) { return -1; }
int32_t OblanorExtractSurfTmLoops(int32_t nId, int32_t nDestGrpId, int32_t *nCount) { return -1; }
int32_t OblanorExtractSurfTmTriaLoop(int32_t nId, int32_t nT, int32_t nDestGrpId) { return -1; }
int32_t OblanorFlipText(int32_t nId) { return FALSE; }
int32_t OblanorGenerate(const uint16_t *sCncFile, const uint16_t *sInfo) { return FALSE; }
int32_t OblanorGeoObjDump(int32_t nId, void **pDump) { *pDump = NULL; return FALSE; }
int32_t OblanorGetAllCurrAxesNames(void **ptr) { *ptr = NULL; return FALSE; }
int32_t OblanorGetAllHeadsNames(void **ptr) { *ptr = NULL; return FALSE; }
int32_t OblanorGetAllTablesNames(void **ptr) { *ptr = NULL; return FALSE; }
int32_t OblanorGetAxisDir(const uint16_t *sAxis, double *vtDir) { return FALSE; }
int32_t OblanorGetAxisHomePos(const uint16_t *sAxis, double *dHome) { return FALSE; }
int32_t OblanorGetAxisId(const uint16_t *sAxis) { return -1; }
int32_t OblanorGetAxisInvert(const uint16_t *sAxis, int32_t *bInvert) { return FALSE; }
int32_t OblanorGetAxisMax(const uint16_t *sAxis, double *dMax) { return FALSE; }
int32_t OblanorGetAxisMin(const uint16_t *sAxis, double *dMin) { return FALSE; }
int32_t OblanorGetAxisOffset(const uint16_t *sAxis, double *dOffset) { return FALSE; }
int32_t OblanorGetAxisPos(const uint16_t *sAxis, double *dVal) { return FALSE; }
int32_t OblanorGetAxisType(const uint16_t *sAxis, int32_t *bLinear) { return FALSE; }
int32_t OblanorGetBaseId(const uint16_t *sBase) { return -1; }
int32_t OblanorGetCalcAngles(double *VtDirT, double *VtDirA, int32_t *nStat, double *dAngA1, double *dAngB1, double *dAngA2, double *dAngB2) { return FALSE; }
int32_t OblanorGetCalcAnglesEx(double *VtDirT, double *VtDirA, int32_t *nStat, void **ptrA1, void **ptrA2, int32_t *nSize) { *ptrA1 = NULL; *ptrA2 = NULL; return FALSE; }
int32_t OblanorGetCalcPositions(double *PtP, int32_t nVAngCount, double *vAng, int32_t *nStat, double *dX, double *dY, double *dZ) { return FALSE; }
int32_t OblanorGetCalcTipFromPositions(double dX, double dY, double dZ, int32_t nVAngCount, double *vAng, int32_t bBottom, double *ptTip) { return FALSE; }
int32_t OblanorGetCalcTool(void **ptrT, void **ptrH, int32_t *nExit) { *ptrT = NULL; *ptrH = NULL; return FALSE; }
int32_t OblanorGetCalcToolDirFromAngles(int32_t nVAngCount, double *vAng, double *vtDir) { return FALSE; }
int32_t OblanorGetClusterBBoxGlob(int32_t *vId, int32_t nVIdCount, double *PtMin, double *PtMax) { return FALSE; }
int32_t OblanorGetCpuInfo(void **pString) { *pString = NULL; return FALSE; }
int32_t OblanorGetCurrMachGroup(void) { return -1; }
int32_t OblanorGetCurrMachineDir(void **nPtr) { *nPtr = NULL; return FALSE; }
int32_t OblanorGetCurrMachineName(void **nPtr) { *nPtr = NULL; return FALSE; }
int32_t OblanorGetCurrMachining(void) { return -1; }
int32_t OblanorGetCurrPhase(void) { return -1; }
int32_t OblanorGetCurrSetup(void) { return -1; }
int32_t OblanorGetCurveCompoJointCount(int32_t nId) { return 0; }
int32_t OblanorGetFirstActiveOperation(int32_t bNeedMachNotEmpty) { return -1; }
int32_t OblanorGetFirstFixture(void) { return -1; }
int32_t OblanorGetFirstGhostPart(void) { return -1; }
int32_t OblanorGetFirstMachGroup(void) { return -1; }
int32_t OblanorGetFirstOperation(void) { return -1; }
int32_t OblanorGetFirstPartInRawPart(int32_t nRawId) { return -1; }
int32_t OblanorGetFirstRawPart(void) { return -1; }
int32_t OblanorGetHeadExitCount(const uint16_t *sHead) { return 0; }
int32_t OblanorGetHeadId(const uint16_t *sHead) { return -1; }
int32_t OblanorGetImage(int32_t nShowMode, int32_t *colTop, int32_t *colBottom, int32_t nWidth, int32_t nHeight, const uint16_t *sName) { return FALSE; }
int32_t OblanorGetImagePixels(const uint16_t *sFile, int32_t *nPixelX, int32_t *nPixelY) { return FALSE; }
int32_t OblanorGetKeyInfo(void **pString) { *pString = NULL; return FALSE; }
int32_t OblanorGetLastActiveOperation(int32_t bNeedMachNotEmpty) { return -1; }
int32_t OblanorGetLastMachGroup(void) { return -1; }
int32_t OblanorGetLastMachMgrErrorId(void) { return -1; }
void *OblanorGetLastMachMgrErrorString(void) { return NULL; }
int32_t OblanorGetLastOperation(void) { return -1; }
int32_t OblanorGetLastSnapDir(double *VtDir) { return FALSE; }
int32_t OblanorGetMachGroupCount(void) { return 0; }
int32_t OblanorGetMachGroupId(const uint16_t *sMachGrpName) { return -1; }
int32_t OblanorGetMachGroupMachineName(int32_t nMGroupId, void **nPtr) { *nPtr = NULL; return FALSE; }
int32_t OblanorGetMachGroupName(int32_t nMGroupId, void **nPtr) { *nPtr = NULL; return FALSE; }
int32_t OblanorGetMachGroupNewName(const uint16_t *sName, void **nPtr) { *nPtr = NULL; return FALSE; }
int32_t OblanorGetMachMgrWarningId(int32_t nInd) { return -1; }
void *OblanorGetMachMgrWarningString(int32_t nInd) { return NULL; }
int32_t OblanorGetMachines(void **nPtrNames, void **nPtrDirs) { *nPtrNames = NULL; *nPtrDirs = NULL; return FALSE; }
int32_t OblanorGetMachiningEndPoint(double *PtP) { return FALSE; }
int32_t OblanorGetMachiningGeometry(int32_t nInd, int32_t *nId, int32_t *nSub) { return FALSE; }
int32_t OblanorGetMachiningParamBool(int32_t nType, int32_t *bVal) { return FALSE; }
int32_t OblanorGetMachiningParamDouble(int32_t nType, double *dVal) { return FALSE; }
int32_t OblanorGetMachiningParamInt(int32_t nType, int32_t *nVal) { return FALSE; }
int32_t OblanorGetMachiningParamString(int32_t nType, void **ptr) { *ptr = NULL; return FALSE; }
int32_t OblanorGetMachiningStartPoint(double *PtP) { return FALSE; }
int32_t OblanorGetMemoryInfo(void **pString) { *pString = NULL; return FALSE; }
int32_t OblanorGetNextActiveOperation(int32_t nId, int32_t bNeedMachNotEmpty) { return -1; }
int32_t OblanorGetNextFixture(int32_t nFixtId) { return -1; }
int32_t OblanorGetNextGhostPart(int32_t nGhostId) { return -1; }
int32_t OblanorGetNextMachGroup(int32_t nPrevMGroupId) { return -1; }
int32_t OblanorGetNextOperation(int32_t nId) { return -1; }
int32_t OblanorGetNextPartInRawPart(int32_t nPartId) { return -1; }
int32_t OblanorGetNextRawPart(int32_t nPrevRawPartId) { return -1; }
int32_t OblanorGetOperationId(const uint16_t *sName) { return -1; }
int32_t OblanorGetOperationMode(int32_t nId) { return FALSE; }
int32_t OblanorGetOperationName(int32_t nId, void **pszName) { *pszName = NULL; return FALSE; }
int32_t OblanorGetOperationPhase(int32_t nId) { return -1; }
int32_t OblanorGetOperationStatus(int32_t nId) { return FALSE; }
int32_t OblanorGetOperationType(int32_t nId) { return -1; }
int32_t OblanorGetOsInfo(void **pString) { *pString = NULL; return FALSE; }
int32_t OblanorGetOutstrokeInfo(void **ptrI) { *ptrI = NULL; return FALSE; }
int32_t OblanorGetPartClusterCenterGlob(int32_t *vId, int32_t nVIdCount, double *ptCen) { return FALSE; }
int32_t OblanorGetPartInRawPartCount(int32_t nRawId) { return 0; }
int32_t OblanorGetPhaseCount(void) { return 0; }
int32_t OblanorGetPhaseDisposition(int32_t nPhase) { return -1; }
int32_t OblanorGetPhaseLastOperation(int32_t nPhase) { return -1; }
int32_t OblanorGetPhotoCenter(int32_t nId, double *ptCen) { return FALSE; }
int32_t OblanorGetPhotoDimensions(int32_t nId, double *dDimX, double *dDimY) { return FALSE; }
int32_t OblanorGetPhotoImagePixels(int32_t nId, int32_t *nPixelX, int32_t *nPixelY) { return FALSE; }
int32_t OblanorGetPhotoOrigin(int32_t nId, double *ptOri) { return FALSE; }
int32_t OblanorGetPhotoPath(int32_t nId, void **pt) { *pt = NULL; return FALSE; }
int32_t OblanorGetPhotoPixels(int32_t nId, int32_t *nPixelX, int32_t *nPixelY) { return FALSE; }
int32_t OblanorGetPlaneSnapPoint(int32_t nX, int32_t nY, double *VtN, double dDist, double *ptP) { return FALSE; }
int32_t OblanorGetPrevActiveOperation(int32_t nId, int32_t bNeedMachNotEmpty) { return -1; }
int32_t OblanorGetPrevMachGroup(int32_t nNextMGroupId) { return -1; }
int32_t OblanorGetPrevOperation(int32_t nId) { return -1; }
int32_t OblanorGetPreviewMachiningToolStepCount(void) { return 0; }
int32_t OblanorGetRawPartBBox(int32_t nRawId, double *ptMin, double *ptMax) { return FALSE; }
int32_t OblanorGetRawPartCenter(int32_t nRawId, double *ptCen) { return FALSE; }
int32_t OblanorGetRawPartCount(void) { return 0; }
int32_t OblanorGetRawPartFromPart(int32_t nPartId) { return -1; }
int32_t OblanorGetSceneInfo(void **pt) { *pt = NULL; return FALSE; }
double OblanorGetShowSurfBezierTol(void) { return 0; }
int32_t OblanorGetSurfTmSilhouette(int32_t nId, double *vtDir, double dToler, int32_t nDestGrpId, int32_t nRefType, int32_t *nCount) { return -1; }
int32_t OblanorGetTableArea(int32_t nInd, double *ptMin, double *ptMax) { return FALSE; }
int32_t OblanorGetTableAreaOffset(int32_t nInd, double *ptMinOffs, double *ptMaxOffs) { return FALSE; }
int32_t OblanorGetTableId(const uint16_t *sTable) { return -1; }
int32_t OblanorGetTableName(void **nPtr) { *nPtr = NULL; return FALSE; }
int32_t OblanorGetTableRef(int32_t nInd, double *ptPos) { return FALSE; }
int32_t OblanorGetTextureDimensions(const uint16_t *sName, double *dDimX, double *dDimY) { return FALSE; }
int32_t OblanorGetTextureFrame(int32_t nId, int32_t nRefId, double *pt, double *vtX, double *vtY, double *vtZ) { return FALSE; }
int32_t OblanorGetTextureName(int32_t nId, void **pName) { *pName = NULL; return FALSE; }
int32_t OblanorGetTexturePixels(const uint16_t *sName, int32_t *nWidth, int32_t *nHeight) { return FALSE; }
int32_t OblanorGetTitle(int32_t nId, void **ip) { *ip = NULL; return FALSE; }
int32_t OblanorGetVersionInfo(void **pString) { *pString = NULL; return FALSE; }
int32_t OblanorGetViewUp(double *vtUp) { return FALSE; }
int32_t OblanorGroupDump(int32_t nId, void **pDump) { *pDump = NULL; return FALSE; }
int32_t OblanorGroupSwap(int32_t nId1, int32_t nId2, int32_t bSwapRef, int32_t bMark) { return FALSE; }
int32_t OblanorImport3MF(const uint16_t *sFilePath, int32_t nFlag) { return FALSE; }
int32_t OblanorImport3dm(const uint16_t *sFilePath) { return FALSE; }
int32_t OblanorImportBtl(const uint16_t *sFilePath, int32_t nFlag) { return FALSE; }
int32_t OblanorImportBtlx(const uint16_t *sFilePath, int32_t nFlag) { return FALSE; }
int32_t OblanorImportCnc(const uint16_t *sFilePath, int32_t nFlag) { return FALSE; }
int32_t OblanorImportCsf(const uint16_t *sFilePath) { return FALSE; }
int32_t OblanorImportDxf(const uint16_t *sFilePath, double dScaleFactor) { return FALSE; }
int32_t OblanorImportOff(const uint16_t *sFilePath, double dScaleFactor) { return FALSE; }
int32_t OblanorImportPly(const uint16_t *sFilePath, double dScaleFactor) { return FALSE; }
int32_t OblanorImportPnt(const uint16_t *sFilePath, int32_t nFlag) { return FALSE; }
int32_t OblanorImportSetup(const uint16_t *sName) { return FALSE; }
int32_t OblanorImportStl(const uint16_t *sFilePath, double dScaleFactor) { return FALSE; }
int32_t OblanorInitBeamMgr(int32_t nFlag) { return FALSE; }
int32_t OblanorInitMachMgr(const uint16_t *sMachinesDir, const uint16_t *sToolMakersDir) { return FALSE; }
int32_t OblanorInitTscExec(void) { return FALSE; }
int32_t OblanorIntersectionPoint(int32_t nId1, int32_t nId2, double *PtNear, int32_t nRefId, double *PtP) { return FALSE; }
int32_t OblanorInvertCurve(int32_t nCrvIdCount, int32_t *nCrvId) { return FALSE; }
int32_t OblanorInvertSurface(int32_t nId) { return FALSE; }
int32_t OblanorInvertVector(int32_t nVecIdCount, int32_t *nVecId) { return FALSE; }
int32_t OblanorIsDuplo(int32_t nDupId) { return FALSE; }
int32_t OblanorIsMachiningEmpty(int32_t nEmptyType) { return FALSE; }
int32_t OblanorIsOperationEmpty(int32_t nId, int32_t nEmptyType) { return FALSE; }
int32_t OblanorKeepAllDispAxes(int32_t nSouPhase) { return FALSE; }
int32_t OblanorKeepFixture(int32_t nFixtId, int32_t nSouPhase) { return FALSE; }
int32_t OblanorKeepRawPart(int32_t nRawId, int32_t nSouPhase) { return FALSE; }
int32_t OblanorLineSurfTmInters(double *ptP, double *vtDir, int32_t nId, int32_t nRefId, void **nFlagPtr, void **dParPtr, int32_t *nCount) { *nFlagPtr = NULL; *dParPtr = NULL; return FALSE; }
int32_t OblanorLoadTexture(const uint16_t *sName, const uint16_t *sFile, double dMMxPix, double dDimX, double dDimY, int32_t nRepeat) { return FALSE; }
int32_t OblanorLoadTool(const uint16_t *sHead, int32_t nExit, const uint16_t *sTool) { return FALSE; }
int32_t OblanorMaxFillerAddPart(int32_t PartId, double dLen, double dDispLen, int32_t nCount) { return FALSE; }
int32_t OblanorMaxFillerCompute(double dLenToFill, double dStartGap, double dMidGap, double dEndGap, int32_t nSortType) { return FALSE; }
int32_t OblanorMaxFillerGetOneResult(int32_t nInd, int32_t *nPartId, int32_t *nCount) { return FALSE; }
int32_t OblanorMaxFillerGetResults(int32_t *nFilledParts, int32_t *nDiffParts, double *dTotFillRatio) { return FALSE; }
int32_t OblanorMaxFillerStart(void) { return FALSE; }
int32_t OblanorMdbAddMachining(const uint16_t *sName, int32_t nType) { return FALSE; }
int32_t OblanorMdbCopyMachining(const uint16_t *sSource, const uint16_t *sName) { return FALSE; }
int32_t OblanorMdbExport(const uint16_t *sList, const uint16_t *sOutFile) { return FALSE; }
int32_t OblanorMdbGetCurrMachiningParamBool(int32_t nType, int32_t *bVal) { return FALSE; }
int32_t OblanorMdbGetCurrMachiningParamDouble(int32_t nType, double *dVal) { return FALSE; }
int32_t OblanorMdbGetCurrMachiningParamInt(int32_t nType, int32_t *nVal) { return FALSE; }
int32_t OblanorMdbGetCurrMachiningParamString(int32_t nType, void **pszVal) { *pszVal = NULL; return FALSE; }
int32_t OblanorMdbGetFirstMachining(int32_t nType, void **pszName) { *pszName = NULL; return FALSE; }
int32_t OblanorMdbGetGeneralParamBool(int32_t nType, int32_t *bVal) { return FALSE; }
int32_t OblanorMdbGetGeneralParamDouble(int32_t nType, double *dVal) { return FALSE; }
int32_t OblanorMdbGetGeneralParamInt(int32_t nType, int32_t *nVal) { return FALSE; }
int32_t OblanorMdbGetMachiningDir(void **pszMachiningDir) { *pszMachiningDir = NULL; return FALSE; }
int32_t OblanorMdbGetMachiningFromUUID(const uint16_t *sMuuid, void **pszName) { *pszName = NULL; return FALSE; }
int32_t OblanorMdbGetMachiningNewName(const uint16_t *sName, void **pszName) { *pszName = NULL; return FALSE; }
int32_t OblanorMdbGetNextMachining(int32_t nType, void **pszName) { *pszName = NULL; return FALSE; }
int32_t OblanorMdbImport(const uint16_t *sFile, const uint16_t *sToImport, const uint16_t *sBecame, void **pszImported) { *pszImported = NULL; return FALSE; }
int32_t OblanorMdbIsCurrMachiningModified(void) { return FALSE; }
int32_t OblanorMdbReload(void) { return FALSE; }
int32_t OblanorMdbRemoveMachining(const uint16_t *sName) { return FALSE; }
int32_t OblanorMdbSave(void) { return FALSE; }
int32_t OblanorMdbSaveCurrMachining(void) { return FALSE; }
int32_t OblanorMdbSetCurrMachining(const uint16_t *sName) { return FALSE; }
int32_t OblanorMdbSetCurrMachiningParamBool(int32_t nType, int32_t nVal) { return FALSE; }
int32_t OblanorMdbSetCurrMachiningParamDouble(int32_t nType, double dVal) { return FALSE; }
int32_t OblanorMdbSetCurrMachiningParamInt(int32_t nType, int32_t nVal) { return FALSE; }
int32_t OblanorMdbSetCurrMachiningParamString(int32_t nType, const uint16_t *sVal) { return FALSE; }
int32_t OblanorMdbSetGeneralParamBool(int32_t nType, int32_t bVal) { return FALSE; }
int32_t OblanorMdbSetGeneralParamDouble(int32_t nType, double dVal) { return FALSE; }
int32_t OblanorMdbSetGeneralParamInt(int32_t nType, int32_t nVal) { return FALSE; }
int32_t OblanorMdbToBeImported(const uint16_t *sFile, void **pszMachiningsList, void **pnMachiningsTypesList, int32_t *nMachiningsCount) { *pszMachiningsList = NULL; *pnMachiningsTypesList = NULL; return FALSE; }
int32_t OblanorMergeCurvesInCurveCompo(int32_t nId, double dLinTol, int32_t bStartEnd) { return FALSE; }
int32_t OblanorMidPoint(int32_t nId, int32_t nRefId, double *PtP) { return FALSE; }
int32_t OblanorMidVector(int32_t nId, int32_t nRefId, double *VtV) { return FALSE; }
int32_t OblanorMirrorText(int32_t nId, int32_t bOnL) { return FALSE; }
int32_t OblanorModifyArc3P(int32_t nId, double *PtMid, int32_t nRefType) { return FALSE; }
int32_t OblanorModifyArcByFlip(int32_t nId) { return FALSE; }
int32_t OblanorModifyArcC2P(int32_t nId, double *PtEnd, int32_t nRefType) { return FALSE; }
int32_t OblanorModifyArcRadius(int32_t nId, double dRad, int32_t bKeepCenter) { return FALSE; }
int32_t OblanorModifyArcToExplementary(int32_t nId) { return FALSE; }
int32_t OblanorModifyCircle3P(int32_t nId, double *Pt1, double *Pt2, double *Pt3, int32_t nRefType) { return FALSE; }
int32_t OblanorModifyCircleCP(int32_t nId, double *PtOn, int32_t nRefType) { return FALSE; }
int32_t OblanorModifyCurveCompoCurveToArc(int32_t nId, int32_t nCrv, double *PtMid, int32_t nRefType) { return FALSE; }
int32_t OblanorModifyCurveCompoCurveToLine(int32_t nId, int32_t nCrv) { return FALSE; }
int32_t OblanorModifyCurveCompoJoint(int32_t nId, int32_t nU, double *PtJoint, int32_t nRefType) { return FALSE; }
int32_t OblanorModifyCurveEndPoint(int32_t nId, double *PtEnd, int32_t nRefType) { return FALSE; }
int32_t OblanorModifyCurveExtrusion(int32_t nId, double *VtExtr, int32_t nRefType) { return FALSE; }
int32_t OblanorModifyCurveStartPoint(int32_t nId, double *PtStart, int32_t nRefType) { return FALSE; }
int32_t OblanorModifyCurveThickness(int32_t nId, double dTh) { return FALSE; }
int32_t OblanorModifyRawPart(int32_t nRawId, double *ptOrig, double dLength, double dWidth, double dHeight, int32_t *Color) { return FALSE; }
int32_t OblanorModifyRawPart2(int32_t nRawId, int32_t nCrvId, double dOverMat, double dHeight, int32_t *Color) { return FALSE; }
int32_t OblanorModifyRawPartHeight(int32_t nRawId, double dHeight) { return FALSE; }
int32_t OblanorModifyRawPartSize(int32_t nRawId, double dLength, double dWidth, double dHeight) { return FALSE; }
int32_t OblanorModifyText(int32_t nId, const uint16_t *sText) { return FALSE; }
int32_t OblanorMoveBoxCluster(int32_t *vId, int32_t nVIdCount, double *vtMove, double dXmin, double dYmin, double dXmax, double dYmax, double dOffs) { return FALSE; }
int32_t OblanorMoveCurveCompoCurve(int32_t nId, int32_t nCrv, double *VtMove, int32_t nRefType) { return FALSE; }
int32_t OblanorMoveDispAxis(const uint16_t *sName, double dPos) { return -1; }
int32_t OblanorMoveFixture(int32_t nFixtId, double *vtMove) { return FALSE; }
int32_t OblanorMoveFixtureMobile(int32_t nFixtId, double dDeltaMov) { return FALSE; }
int32_t OblanorMovePartCluster(int32_t *vId, int32_t nVIdCount, int32_t bReducedCut, double *vtMove) { return FALSE; }
int32_t OblanorMovePartInRawPart(int32_t nRawId, double *vtMove) { return FALSE; }
int32_t OblanorMovePhoto(int32_t nId, double *VtMove) { return FALSE; }
int32_t OblanorMoveRawPart(int32_t nRawId, double *vtMove) { return FALSE; }
int32_t OblanorMoveToCornerRawPart(int32_t nRawId, double *ptCorner, int32_t nFlag) { return FALSE; }
int32_t OblanorMoveToSnapPointOnCollision(int32_t *vId, int32_t nVIdCount, int32_t bReducedCut, double dMaxMove, int32_t *bMoved) { return FALSE; }
int32_t OblanorNearPoint(int32_t nId, double *PtNear, int32_t nRefId, double *PtP) { return FALSE; }
int32_t OblanorOffsetCurve(int32_t nId, double dDist, int32_t nType) { return FALSE; }
int32_t OblanorOffsetCurveAdv(int32_t nId, double dDist, int32_t nType, int32_t *nCount) { return -1; }
int32_t OblanorPackBoxCluster(int32_t *vId, int32_t nVIdCount, double dXmin, double dYmin, double dXmax, double dYmax, double dOffs, int32_t bBottomUp) { return FALSE; }
int32_t OblanorPackPartCluster(int32_t *vId, int32_t nVIdCount, int32_t bReducedCut, int32_t bBottomUp) { return FALSE; }
int32_t OblanorPackPartClusterInRectangle(int32_t *vId, int32_t nVIdCount, int32_t bReducedCut, int32_t bBottomUp) { return FALSE; }
int32_t OblanorPlaneSurfTmInters(double *ptOn, double *vtN, int32_t nId, int32_t nDestGrpId, int32_t nRefId, double dToler, int32_t *nPntCount, int32_t *nCrvCount, int32_t *nSrfCount) { return -1; }
int32_t OblanorPointCurveDist(double *ptP, int32_t nId, int32_t nRefId, double *dDist, double *dU) { return FALSE; }
int32_t OblanorPointCurveDistSide(double *ptP, int32_t nId, double *vtN, int32_t nRefId, double *dDist, double *ptMin, int32_t *nSide) { return FALSE; }
int32_t OblanorPointSurfTmDist(double *ptP, int32_t nId, double *vtN, int32_t nRefId, double *dDist, double *ptMin, int32_t *nTria) { return FALSE; }
int32_t OblanorPreparePreviewMachiningTool(void) { return FALSE; }
int32_t OblanorPreviewMachining(int32_t bRecalc) { return FALSE; }
int32_t OblanorPreviewMachiningTool(int32_t nEntId, int32_t nStep) { return -1; }
int32_t OblanorProjectCurveOnPlane(int32_t nId, double *PtOn, double *VtN, int32_t nRefType) { return FALSE; }
int32_t OblanorRedraw(void) { return FALSE; }
int32_t OblanorRemoveAllOperations(void) { return FALSE; }
int32_t OblanorRemoveAllPhaseOperations(int32_t nPhase) { return FALSE; }
int32_t OblanorRemoveCurveCompoCurve(int32_t nId, int32_t bLast) { return FALSE; }
int32_t OblanorRemoveCurveCompoJoint(int32_t nId, int32_t nU) { return FALSE; }
int32_t OblanorRemoveDispAxis(const uint16_t *sName) { return -1; }
int32_t OblanorRemoveFixture(int32_t nFixtId) { return FALSE; }
int32_t OblanorRemoveLastPhase(void) { return FALSE; }
int32_t OblanorRemoveMachGroup(int32_t nMGroupId) { return FALSE; }
int32_t OblanorRemoveOperation(int32_t nId) { return FALSE; }
int32_t OblanorRemoveOperationHome(int32_t nId) { return FALSE; }
int32_t OblanorRemovePartFromRawPart(int32_t nPartId) { return FALSE; }
int32_t OblanorRemovePreviewMachiningTool(void) { return FALSE; }
int32_t OblanorRemoveRawPart(int32_t nRawId) { return FALSE; }
int32_t OblanorRemoveRawPartFromCurrPhase(int32_t nRawId) { return FALSE; }
int32_t OblanorRemoveTextureData(int32_t nId) { return FALSE; }
int32_t OblanorResetCurrDimensionStyle(void) { return FALSE; }
int32_t OblanorResetCurrMachGroup(void) { return FALSE; }
int32_t OblanorResetCurrMachining(void) { return FALSE; }
int32_t OblanorResetGeoLine(int32_t bRedraw) { return FALSE; }
int32_t OblanorResetGeoTria(int32_t bRedraw) { return FALSE; }
int32_t OblanorResetHeadSet(const uint16_t *sHead) { return FALSE; }
int32_t OblanorResetWinRect(int32_t bRedraw) { return FALSE; }
void OblanorRestoreCollInfo(void) {}
int32_t OblanorRotateFixture(int32_t nFixtId, double dDeltaAngDeg) { return FALSE; }
int32_t OblanorRotatePartCluster(int32_t *vId, int32_t nVIdCount, int32_t bReducedCut, double *ptCen, double *dRotAngDeg) { return FALSE; }
int32_t OblanorRotatePartInRawPart(int32_t nRawId, double *vtAx, double dAngDeg) { return FALSE; }
int32_t OblanorRotatePhoto(int32_t nId, double *PtAx, double *VtAx, double dAngDeg) { return FALSE; }
int32_t OblanorRotateRawPart(int32_t nRawId, double *vtAx, double dAngDeg) { return FALSE; }
void OblanorSaveCollInfo(void) {}
int32_t OblanorSaveMachGroupToFile(int32_t nMGroupId, int32_t nPlusIdsCount, int32_t *nPlusIds, const uint16_t *sFilePath, int32_t nFlag) { return FALSE; }
int32_t OblanorSelectPathObjs(int32_t nId, int32_t bHaltOnFork) { return FALSE; }
int32_t OblanorSetAllOperationsMode(int32_t bActive) { return FALSE; }
int32_t OblanorSetAllOperationsStatus(int32_t bShow) { return FALSE; }
int32_t OblanorSetAxisPos(const uint16_t *sAxis, double dVal) { return FALSE; }
int32_t OblanorSetBackground(int32_t *colTop, int32_t *colBottom, int32_t bRedraw) { return FALSE; }
int32_t OblanorSetBtlAuxDir(const uint16_t *sBtlAuxDir) { return FALSE; }
int32_t OblanorSetCalcTool(const uint16_t *sTool, const uint16_t *sHead, int32_t nExit) { return FALSE; }
int32_t OblanorSetCameraType(int32_t bOrthoOrPersp, int32_t bRedraw) { return FALSE; }
int32_t OblanorSetCommandLogger(const uint16_t *sLogFile) { return FALSE; }
int32_t OblanorSetCurrDimensionStyle(double dExtLineLen, double dArrowLen, double dTextDist, int32_t nLenIsMM, int32_t nDecDigit, const uint16_t *sFont, double dTextHeight) { return FALSE; }
int32_t OblanorSetCurrMachGroup(int32_t nMGroupId) { return FALSE; }
int32_t OblanorSetCurrMachine(const uint16_t *sMachineName) { return FALSE; }
int32_t OblanorSetCurrMachining(int32_t nId) { return FALSE; }
int32_t OblanorSetCurrPhase(int32_t nPhase, int32_t bForced) { return FALSE; }
int32_t OblanorSetFixtureLink(int32_t nFixtId, const uint16_t *sTaLink) { return FALSE; }
int32_t OblanorSetFixtureMobile(int32_t nFixtId, double dMov) { return FALSE; }
int32_t OblanorSetGeoLine(double *ptP1, double *ptP2, int32_t bRedraw) { return FALSE; }
int32_t OblanorSetGeoLineAttribs(int32_t *colGl) { return FALSE; }
int32_t OblanorSetGeoTria(double *ptP1, double *ptP2, double *ptP3, int32_t bRedraw) { return FALSE; }
int32_t OblanorSetGeoTriaAttribs(int32_t *colGt) { return FALSE; }
int32_t OblanorSetGlobFrameShow(int32_t bShow) { return FALSE; }
int32_t OblanorSetGridColor(int32_t *colMinLine, int32_t *colMajLine) { return FALSE; }
int32_t OblanorSetGridShow(int32_t bShowGrid, int32_t bShowFrame) { return FALSE; }
int32_t OblanorSetLineAttribs(int32_t nWidth) { return FALSE; }
int32_t OblanorSetMachineLook(int32_t nFlag) { return FALSE; }
int32_t OblanorSetMachiningGeometry(int32_t nIdCount, int32_t *nId, int32_t *nSub) { return FALSE; }
int32_t OblanorSetMachiningParamBool(int32_t nType, int32_t nVal) { return FALSE; }
int32_t OblanorSetMachiningParamDouble(int32_t nType, double dVal) { return FALSE; }
int32_t OblanorSetMachiningParamInt(int32_t nType, int32_t nVal) { return FALSE; }
int32_t OblanorSetMachiningParamString(int32_t nType, const uint16_t *sVal) { return FALSE; }
int32_t OblanorSetMainWindowHandle(void *hMainWnd) { return FALSE; }
int32_t OblanorSetMarkAttribs(int32_t *colMark, int32_t *colMark2) { return FALSE; }
int32_t OblanorSetOnTerminateProcess(void *Callback) { return FALSE; }
int32_t OblanorSetOperationMode(int32_t nId, int32_t bActive) { return FALSE; }
int32_t OblanorSetOperationName(int32_t nId, const uint16_t *sName) { return FALSE; }
int32_t OblanorSetOperationStatus(int32_t nId, int32_t bShow) { return FALSE; }
int32_t OblanorSetOutText(void *Callback) { return FALSE; }
int32_t OblanorSetProcessEvents(void *Callback) { return FALSE; }
int32_t OblanorSetSelSurfAttribs(int32_t *colSelSurf) { return FALSE; }
int32_t OblanorSetShowSurfBezierTol(double dLinTol, int32_t bRedraw) { return FALSE; }
int32_t OblanorSetTable(const uint16_t *sTable) { return FALSE; }
int32_t OblanorSetTableAreaOffset(double dOffsXP, double dOffsYP, double dOffsXM, double dOffsYM) { return FALSE; }
int32_t OblanorSetTextureFrame(int32_t nId, double *ptOrig, double *vtVersX, double *vtVersY, double *vtVersZ, int32_t nRefType) { return FALSE; }
int32_t OblanorSetTextureMaxLinPixels(int32_t nMaxLinPix) { return FALSE; }
int32_t OblanorSetTextureName(int32_t nId, const uint16_t *sName) { return FALSE; }
int32_t OblanorSetThreeJSLibDir(const uint16_t *sThreeJSLibDir) { return FALSE; }
int32_t OblanorSetWinRect(int32_t nX, int32_t nY, int32_t nX2, int32_t nY2, int32_t bRedraw) { return FALSE; }
int32_t OblanorSetWinRectAttribs(int32_t bOutline, int32_t *colWr) { return FALSE; }
int32_t OblanorSetZoomType(int32_t nZoomType, int32_t bRedraw) { return FALSE; }
int32_t OblanorShearGroup(int32_t nId, double *PtOn, double *VtNorm, double *VtDir, double dCoeff) { return FALSE; }
int32_t OblanorShowOnlyTable(int32_t bVal) { return FALSE; }
int32_t OblanorSimEnableToolTipTrace(int32_t bEnable) { return FALSE; }
int32_t OblanorSimExit(void) { return FALSE; }
int32_t OblanorSimGetAxisInfoPos(int32_t nInd, void **ptrN, void **ptrT, int32_t *bLinear, double *dVal) { *ptrN = NULL; *ptrT = NULL; return FALSE; }
int32_t OblanorSimGetMoveInfo(int32_t *nGmove, double *dSpeed) { return FALSE; }
int32_t OblanorSimGetOperationInfo(void **ptr, int32_t *nType) { *ptr = NULL; return FALSE; }
int32_t OblanorSimGetToolInfo(void **ptr, double *dSpeed) { *ptr = NULL; return FALSE; }
int32_t OblanorSimHome(void) { return FALSE; }
int32_t OblanorSimInit(void) { return FALSE; }
int32_t OblanorSimMove(int32_t *nStatus) { return FALSE; }
int32_t OblanorSimSetStep(double dStep) { return FALSE; }
int32_t OblanorSimSetUiStatus(int32_t nUiStatus) { return FALSE; }
int32_t OblanorSimStart(int32_t bFirst) { return FALSE; }
int32_t OblanorSpecialApplyDisposition(int32_t nId, int32_t bRecalc) { return FALSE; }
int32_t OblanorSpecialUpdateDisposition(int32_t nId) { return FALSE; }
int32_t OblanorSplitCurve(int32_t nId, int32_t nParts) { return -1; }
int32_t OblanorSplitCurveAtPoint(int32_t nId, double *PtOn, int32_t nRefType) { return -1; }
int32_t OblanorSplitFlatRawPartWithMachinings(int32_t nRawId, int32_t nNumMch, int32_t *nMachId) { return -1; }
int32_t OblanorStartVector(int32_t nId, int32_t nRefId, double *VtV) { return FALSE; }
int32_t OblanorSurfArea(int32_t nId, double *dArea) { return FALSE; }
int32_t OblanorSurfBezierGetCurveU(int32_t nIdSurf, double dV, int32_t nDestGroup) { return -1; }
int32_t OblanorSurfBezierGetCurveV(int32_t nIdSurf, double dU, int32_t nDestGroup) { return -1; }
int32_t OblanorSurfBezierGetPointNrmD1(int32_t nIdSurf, double dU, double dV, int32_t nUsd, int32_t nVsd, int32_t nRefId, double *PtP, double *vtNorm, double *vtDerU, double *vtDerV) { return FALSE; }
int32_t OblanorSurfBezierParamsFromPoint(int32_t nIdSurf, double *ptOnSurf, int32_t nRefId, double *dU, double *dV) { return FALSE; }
int32_t OblanorSurfFrAdd(int32_t nId1, int32_t nId2) { return FALSE; }
int32_t OblanorSurfFrChunkCenter(int32_t nId, int32_t nC, int32_t nRefId, double *PtP, double *VtNorm) { return FALSE; }
int32_t OblanorSurfFrChunkCount(int32_t nId) { return 0; }
int32_t OblanorSurfFrChunkSimpleClassify(int32_t nId1, int32_t nChunk1, int32_t nId2, int32_t nChunk2, double dToler) { return -1; }
int32_t OblanorSurfFrGrossArea(int32_t nId, double *dArea) { return FALSE; }
int32_t OblanorSurfFrIntersect(int32_t nId1, int32_t nId2) { return FALSE; }
int32_t OblanorSurfFrNormVersor(int32_t nId, int32_t nRefId, double *VtNorm) { return FALSE; }
int32_t OblanorSurfFrOffset(int32_t nId, double dDist, int32_t nType) { return FALSE; }
int32_t OblanorSurfFrSubtract(int32_t nId1, int32_t nId2) { return FALSE; }
int32_t OblanorSurfIsClosed(int32_t nId) { return FALSE; }
int32_t OblanorSurfTmAdd(int32_t nId1, int32_t nId2, int32_t bTwoColors) { return FALSE; }
int32_t OblanorSurfTmCut(int32_t nId, int32_t nSplitterId, int32_t bInVsOut, int32_t bSaveOnEq) { return FALSE; }
int32_t OblanorSurfTmFacetAdjacencies(int32_t nId, int32_t nF, void **pAdj, int32_t *nCnt) { *pAdj = NULL; return FALSE; }
int32_t OblanorSurfTmFacetCenter(int32_t nId, int32_t nF, int32_t nRefId, double *PtP, double *VtNorm) { return FALSE; }
int32_t OblanorSurfTmFacetCount(int32_t nId) { return 0; }
int32_t OblanorSurfTmFacetFromTria(int32_t nId, int32_t nT) { return -1; }
int32_t OblanorSurfTmFacetNearestEndPoint(int32_t nId, int32_t nF, double *PtNear, int32_t nRefId, double *PtP, double *VtNorm) { return FALSE; }
int32_t OblanorSurfTmFacetNormVersor(int32_t nId, int32_t nF, int32_t nRefId, double *VtNorm) { return FALSE; }
int32_t OblanorSurfTmFacetOppositeSide(int32_t nId, int32_t nFacet, double *vtDir, int32_t nRefId, double *ptP1, double *ptP2) { return FALSE; }
int32_t OblanorSurfTmFacetsContact(int32_t nId, int32_t nF1, int32_t nF2, int32_t nRefId, int32_t *bAdjac, double *PtP1, double *PtP2, double *dAng) { return FALSE; }
int32_t OblanorSurfTmGetNearestVertex(int32_t nId, double *PtNear, int32_t nRefId, int32_t *nVert, double *PtP) { return FALSE; }
int32_t OblanorSurfTmGetVertex(int32_t nId, int32_t nVert, int32_t nRefId, double *PtP) { return FALSE; }
int32_t OblanorSurfTmIntersect(int32_t nId1, int32_t nId2, int32_t bTwoColors) { return FALSE; }
int32_t OblanorSurfTmMoveFacet(int32_t nId, int32_t nFacet, double *vtMove, int32_t nRefType, int32_t bUpdate) { return FALSE; }
int32_t OblanorSurfTmMoveVertex(int32_t nId, int32_t nVert, double *ptNewVert, int32_t nRefType, int32_t bUpdate) { return FALSE; }
int32_t OblanorSurfTmPartCount(int32_t nId) { return 0; }
int32_t OblanorSurfTmRemoveFacet(int32_t nId, int32_t nFacet) { return -1; }
int32_t OblanorSurfTmResetTwoColors(int32_t nId) { return FALSE; }
int32_t OblanorSurfTmSetFaceColor(int32_t nId, int32_t nFacet, int32_t nColor) { return FALSE; }
int32_t OblanorSurfTmSplit(int32_t nId, int32_t nSplitterId, int32_t *nCount) { return -1; }
int32_t OblanorSurfTmSubtract(int32_t nId1, int32_t nId2, int32_t bTwoColors) { return FALSE; }
int32_t OblanorSurfTmSurfTmInters(int32_t nId1, int32_t nId2, int32_t nDestGrpId, double dToler, int32_t *nPntCount, int32_t *nCrvCount, int32_t *nSrfCount) { return -1; }
int32_t OblanorSurfTmToTriangles(int32_t nId, int32_t *nCount) { return -1; }
int32_t OblanorSurfVolume(int32_t nId, double *dVol) { return FALSE; }
int32_t OblanorTdbAddTool(const uint16_t *sName, int32_t nType) { return FALSE; }
int32_t OblanorTdbCopyTool(const uint16_t *sSource, const uint16_t *sName) { return FALSE; }
int32_t OblanorTdbCurrToolDraw(int32_t nGenCtx, int32_t nToolCtx) { return -1; }
int32_t OblanorTdbExport(const uint16_t *sList, const uint16_t *sOutFile) { return FALSE; }
int32_t OblanorTdbGetCurrToolMaxDepth(double *dVal) { return FALSE; }
int32_t OblanorTdbGetCurrToolParamBool(int32_t nType, int32_t *bVal) { return FALSE; }
int32_t OblanorTdbGetCurrToolParamDouble(int32_t nType, double *dVal) { return FALSE; }
int32_t OblanorTdbGetCurrToolParamInt(int32_t nType, int32_t *nVal) { return FALSE; }
int32_t OblanorTdbGetCurrToolParamString(int32_t nType, void **pszVal) { *pszVal = NULL; return FALSE; }
int32_t OblanorTdbGetCurrToolValInNotesBool(int32_t nType, const uint16_t *sKey, int32_t *bVal) { return FALSE; }
int32_t OblanorTdbGetCurrToolValInNotesDouble(int32_t nType, const uint16_t *sKey, double *dVal) { return FALSE; }
int32_t OblanorTdbGetCurrToolValInNotesInt(int32_t nType, const uint16_t *sKey, int32_t *nVal) { return FALSE; }
int32_t OblanorTdbGetCurrToolValInNotesString(int32_t nType, const uint16_t *sKey, const uint16_t *sVal) { return FALSE; }
int32_t OblanorTdbGetFirstTool(int32_t nFamily, void **nPtr, int32_t *nType) { *nPtr = NULL; return FALSE; }
int32_t OblanorTdbGetNextTool(int32_t nFamily, void **pszName, int32_t *nType) { *pszName = NULL; return FALSE; }
int32_t OblanorTdbGetToolDir(void **pszToolDir) { *pszToolDir = NULL; return FALSE; }
int32_t OblanorTdbGetToolFromUUID(const uint16_t *sTuuid, void **pszName) { *pszName = NULL; return FALSE; }
int32_t OblanorTdbGetToolHolderDir(void **pszTHolderDir) { *pszTHolderDir = NULL; return FALSE; }
int32_t OblanorTdbGetToolNewName(const uint16_t *sName, void **nPtr) { *nPtr = NULL; return FALSE; }
int32_t OblanorTdbImport(const uint16_t *sFile, const uint16_t *sToImport, const uint16_t *sBecame, void **pszImported) { *pszImported = NULL; return FALSE; }
int32_t OblanorTdbIsCurrToolModified(void) { return FALSE; }
int32_t OblanorTdbReload(void) { return FALSE; }
int32_t OblanorTdbRemoveCurrToolValInNotes(int32_t nType, const uint16_t *sKey) { return FALSE; }
int32_t OblanorTdbRemoveTool(const uint16_t *sName) { return FALSE; }
int32_t OblanorTdbSave(void) { return FALSE; }
int32_t OblanorTdbSaveCurrTool(void) { return FALSE; }
int32_t OblanorTdbSetCurrTool(const uint16_t *sName) { return FALSE; }
int32_t OblanorTdbSetCurrToolParamBool(int32_t nType, int32_t bVal) { return FALSE; }
int32_t OblanorTdbSetCurrToolParamDouble(int32_t nType, double dVal) { return FALSE; }
int32_t OblanorTdbSetCurrToolParamInt(int32_t nType, int32_t nVal) { return FALSE; }
int32_t OblanorTdbSetCurrToolParamString(int32_t nType, const uint16_t *sVal) { return FALSE; }
int32_t OblanorTdbSetCurrToolValInNotesBool(int32_t nType, const uint16_t *sKey, int32_t bVal) { return FALSE; }
int32_t OblanorTdbSetCurrToolValInNotesDouble(int32_t nType, const uint16_t *sKey, double dVal) { return FALSE; }
int32_t OblanorTdbSetCurrToolValInNotesInt(int32_t nType, const uint16_t *sKey, int32_t nVal) { return FALSE; }
int32_t OblanorTdbSetCurrToolValInNotesString(int32_t nType, const uint16_t *sKey, const uint16_t *sVal) { return FALSE; }
int32_t OblanorTdbToBeImported(const uint16_t *sFile, void **pszToolsList, void **pnToolsTypesList, int32_t *nToolsCount) { *pszToolsList = NULL; *pnToolsTypesList = NULL; return FALSE; }
int32_t OblanorTextGetFont(int32_t nId, void **pFont) { *pFont = NULL; return FALSE; }
int32_t OblanorTextGetItalic(int32_t nId, int32_t *bItalic) { return FALSE; }
int32_t OblanorTextNormVersor(int32_t nId, int32_t nRefId, double *VtNorm) { return FALSE; }
int32_t OblanorTgMovePartClusterOnCollision(int32_t *vId, int32_t nVIdCount, int32_t bReducedCut, double *vtMove) { return FALSE; }
int32_t OblanorTransform(int32_t nId, double *ptOrig, double *vtVersX, double *vtVersY, double *vtVersZ, int32_t nRefType) { return -1; }
int32_t OblanorTrimCurveEndAtLen(int32_t nId, double dLen) { return FALSE; }
int32_t OblanorTrimCurveStartAtLen(int32_t nId, double dLen) { return FALSE; }
int32_t OblanorTrimCurveWithRegion(int32_t nCrvId, int32_t nRegId, int32_t bInVsOut, int32_t bOn, int32_t *nCount) { return -1; }
int32_t OblanorTrimExtendCurveByLen(int32_t nId, double dLen, double *PtNear, int32_t nRefType) { return FALSE; }
int32_t OblanorTscExecFile(const uint16_t *sFilePath) { return FALSE; }
int32_t OblanorTscExecLine(const uint16_t *sLine) { return FALSE; }
int32_t OblanorUnloadTexture(const uint16_t *sName) { return FALSE; }
int32_t OblanorUpdateAllMachinings(int32_t bStopOnFirstErr, void **ptr) { *ptr = NULL; return FALSE; }
int32_t OblanorUpdateCurrSetup(void) { return FALSE; }
int32_t OblanorUpdateMachining(void) { return FALSE; }
int32_t OblanorVerifyCutAsSplitting(int32_t nId) { return -1; }
int32_t OblanorVerifyFixture(int32_t nFixtId) { return FALSE; }
int32_t OblanorVerifyMachining(int32_t nId, int32_t *nResult) { return FALSE; }
int32_t OblanorVerifyOutstroke(double dX, double dY, double dZ, double dAngA, double dAngB, int32_t *nStat) { return FALSE; }
int32_t OblanorVerifyPartCluster(int32_t *vId, int32_t nVIdCount, int32_t bReducedCut) { return FALSE; }
int32_t OblanorVerifyRawPartCurrPhase(int32_t nRawId) { return FALSE; }
int32_t OblanorVerifyRawPartPhase(int32_t nRawId, int32_t nPhase) { return FALSE; }
int32_t OblanorZoomRadius(double dRad, int32_t bRedraw) { return FALSE; }
