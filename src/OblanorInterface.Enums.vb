' Declares callback signatures, flag and code enumerations, and the small FlagPar pair used across
' the module. Most enums are one of two kinds: bit flags, whose members are distinct powers of two
' combined with Or, or plain codes, from which one value is chosen. Several code enums put a
' family in their high bits and a variant in their low bits. Members with explicit numbers keep
' them whatever their order, while members without one take 0, 1, 2 in declaration order.
Imports System.Runtime.InteropServices

Partial Public Module OblanorInterface

#Region "Interfaces"
    ''' <summary>
    ''' A delegate of these types handed to unmanaged code must stay referenced from managed code
    ''' for as long as it may be called, or the garbage collector can reclaim it.
    ''' </summary>
    Public Delegate Function ProcessEventsCallback(ByVal nProg As Integer, ByVal nPause As Integer) As Integer
    Public Delegate Function OutTextCallback(ByRef psText As IntPtr) As Boolean
    Public Delegate Function OnTerminateProcessCallback(ByVal nExitCode As Integer) As Boolean

#End Region

#Region "Enums"

    Public Enum EI3_FL
        NONE = 0
        KEEP_GROUPS = 1
    End Enum

    ''' <summary>
    ''' Bit flags combined with Or, for example CHAIN Or SKIP_RAPID = 5.
    ''' </summary>
    Public Enum EIC_FL
        NONE = 0
        CHAIN = 1
        SKIP_ZEROMACH = 2
        SKIP_RAPID = 4
    End Enum

    Public Enum EEX_FL
        NONE = 0
        COMP_LAYER = 1
        COL_BY_LAYER = 2
        ADV_NAMES = 4
    End Enum

    ''' <summary>
    ''' Three bit groups: level (&amp;H1-&amp;H4), mode (&amp;H8-&amp;H20) and status
    ''' (&amp;H40-&amp;H100), each bit mirroring one value of GDB_LV, GDB_MD or GDB_ST in the same
    ''' order. DEFAULT = &amp;H1 Or &amp;H8 Or &amp;H80 Or &amp;H100 = &amp;H189 (393): user level,
    ''' standard mode, and both on and selected status.
    ''' </summary>
    Public Enum EEX_FLT
        NONE = 0
        [DEFAULT] = (&H1 Or &H8 Or &H80 Or &H100)
        LEV_USER = &H1
        LEV_SYSTEM = &H2
        LEV_TEMP = &H4

        MODE_STD = &H8
        MODE_LOCKED = &H10
        MODE_HIDDEN = &H20

        STAT_OFF = &H40
        STAT_ON = &H80
        STAT_SEL = &H100
    End Enum

    Public Enum EIA_FL
        NONE = 0
        NEW_TESSELLATOR = 1
    End Enum

    ''' <summary>
    ''' Independent bits from 1 to 32, so any subset can be combined, for example FLAT_POS Or SORT =
    ''' 17.
    ''' </summary>
    Public Enum EIB_FL
        NONE = 0
        FLAT_POS = 1
        VERT_POS = 2
        SPECIAL_TRIM = 4
        TS3_POS = 8
        SORT = 16
        USEUATTR = 32
    End Enum

    ''' <summary>
    ''' Tipo dell'oggetto (aggiornare anche GDB_CONS.SetType())
    ''' </summary>
    Public Enum GDB_TY
        ''' <summary>
        ''' The high bits give the family by prefix (GEO &amp;H80, CRV &amp;H100, SRF &amp;H200, VOL
        ''' &amp;H400, EXT &amp;H800) and the low byte gives the kind within it. For example,
        ''' CRV_COMPO = &amp;H103 is the fourth CRV kind.
        ''' </summary>
        NONE = 0
        GROUP = &H2
        GEO_VECTOR = &H80
        GEO_POINT = &H81
        GEO_FRAME = &H82
        CRV_LINE = &H100
        CRV_ARC = &H101
        CRV_BEZ = &H102
        CRV_COMPO = &H103
        SRF_MESH = &H200
        SRF_FRGN = &H201
        SRF_BEZ = &H202
        VOL_ZMAP = &H400
        EXT_TEXT = &H800
        EXT_DIMENSION = &H801
    End Enum

    ''' <summary>
    ''' Bounding box dell'oggetto
    ''' </summary>
    Public Enum GDB_BB
        ''' <summary>
        ''' STANDARD is 0 and the other members are distinct bits, so options combine, for example
        ''' ONLY_VISIBLE Or IGNORE_TEXT = 5.
        ''' </summary>
        STANDARD = 0
        ONLY_VISIBLE = 1
        EXACT = 2
        IGNORE_TEXT = 4
        IGNORE_DIM = 8
    End Enum

    ''' <summary>
    ''' Level
    ''' </summary>
    Public Enum GDB_LV
        ''' <summary>
        ''' Numbering starts at 1 with no zero member, so an unassigned GDB_LV variable holds 0,
        ''' which names no level. GDB_MD and ZM below behave the same way.
        ''' </summary>
        USER = 1
        SYSTEM = 2
        TEMP = 3
    End Enum

    ''' <summary>
    ''' Status
    ''' </summary>
    Public Enum GDB_ST
        [OFF] = 0
        [ON_] = 1
        SEL = 2
    End Enum

    ''' <summary>
    ''' Riferimento
    ''' </summary>
    Public Enum GDB_RT
        ''' <summary>
        ''' GRID has the same value, -3, as GDB_ID.GRID.
        ''' </summary>
        GLOB = 0
        GRID = -3
        LOC = -6
    End Enum

    ''' <summary>
    ''' Mode
    ''' </summary>
    Public Enum GDB_MD
        STD = 1
        LOCKED = 2
        HIDDEN = 3
    End Enum

    Public Enum GDB_ID
        ROOT = 0                 ' ID del figlio diretto del Padre
        NULL = -1                ' elemento non esistente
        SEL = -2                 ' elemento "gruppo" contenente gli elementi selezionati
        GRID = -3                ' elemento "gruppo" contenente gli elementi della griglia
        CURRPART = -4
        CURRLAYER = -5
        SELPART = -6
        SELLAYER = -7
    End Enum

    ''' <summary>
    ''' Posizione (prima figlio, ultimo figlio, prima fratello, dopo fratello)
    ''' </summary>
    Public Enum GDB_POS
        FIRST_SON = 0
        LAST_SON = 1
        BEFORE = 2
        AFTER = 3
    End Enum

    Public Enum SEP
        PT_STD = 0
        PT_TG = 1
        PT_PERP = 2
        PT_MINDIST = 3
    End Enum

    Public Enum SP
        PT_NONE = 0
        PT_SKETCH = 1
        PT_GRID = 2
        PT_END = 3
        PT_MID = 4
        CENTER = 5
        CENTROID = 6
        PT_NEAR = 7
        PT_INTERS = 8
        PT_TANGENT = 9
        PT_PERPENDICULAR = 10
        PT_MINDIST = 11
    End Enum

    ''' <summary>
    ''' NONE = 0 is the default of an unset variable, and CPLANE (11) follows the ten fixed views.
    ''' </summary>
    Public Enum VT
        NONE = 0
        TOP = 1
        FRONT = 2
        RIGHT = 3
        BACK = 4
        LEFT = 5
        BOTTOM = 6
        ISO_SW = 7
        ISO_SE = 8
        ISO_NE = 9
        ISO_NW = 10
        CPLANE = 11
    End Enum

    Public Enum SM
        WIREFRAME = 0
        HIDDENLINE = 1
        SHADING = 2
    End Enum

    ''' <summary>
    ''' Bits that combine, for example SURF Or NORMALS = 5.
    ''' </summary>
    Public Enum ZSM
        SURF = 1
        LINES = 2
        NORMALS = 4
        MORE_COLORS = 8
    End Enum

    Public Enum ZM
        ALL = 1
        [IN_] = 2
        OUT = 3
    End Enum

    Public Enum ZP
        [STD] = 0
        DOLLY = 1
    End Enum

    Public Enum KEY_TYPE
        ANY = 0
        SW = 1
        HW = 2
    End Enum

    ''' <summary>
    ''' Codes are grouped in ranges: 1-2, 11-24, 31-37, 51 and 101-102. _3MF and _3DM carry a
    ''' leading underscore because an identifier cannot start with a digit, and STEP_ carries a
    ''' trailing one because Step is a reserved word.
    ''' </summary>
    Public Enum FT
        NULL = 0
        NGE = 1
        NFE = 2
        DXF = 11
        STL = 12
        CNC = 13
        CSF = 14
        BTL = 15
        IMG = 16
        PNT = 17
        SVG = 18
        BTLX = 19
        _3MF = 20
        OBJ = 21
        _3DM = 22
        OFF = 23
        PLY = 24
        IGES = 31
        STEP_ = 32
        ACIS = 33
        PARASOLID = 34
        JT = 35
        VRML = 36
        C3D = 37
        HTML = 51
        TSC = 101
        LUA = 102
    End Enum

    ''' <summary>
    ''' Formato dei file NGE
    ''' </summary>
    Public Enum NGE
        ''' <summary>
        ''' Bit 0 selects binary and bit 1 selects compression, so CMPBIN = 3 = BIN Or CMPTEXT.
        ''' </summary>
        TEXT = 0        ' testo non compresso
        BIN = 1         ' binario non compresso
        CMPTEXT = 2     ' testo compresso
        CMPBIN = 3      ' binario compresso
    End Enum

    ''' <summary>
    ''' These are plain codes, not bits: SAME = 3 does not mean IN1 Or IN2. CCREGC below repeats the
    ''' same names and numbers.
    ''' </summary>
    Public Enum REGC
        NULL = 0
        [IN1] = 1
        [IN2] = 2
        [SAME] = 3
        OUT = 4
        INTERS = 5
    End Enum

    ''' <summary>
    ''' Differs from REGC: here OUT is 2, not 4, so values cannot be cast between the two enums.
    ''' </summary>
    Public Enum CREGC
        NULL = 0
        [IN_] = 1
        OUT = 2
        [ON_] = 3
        INTERS = 4
    End Enum

    ''' <summary>
    ''' Members are signs, -1 and +1, with no zero member, so an unset variable holds 0, which names
    ''' neither side. CRV_SIDE follows the same pattern.
    ''' </summary>
    Public Enum SRF_SIDE
        FROM_MINUS = -1
        FROM_PLUS = 1
    End Enum

    Public Enum CRV_SIDE
        FROM_MINUS = -1
        FROM_PLUS = +1
    End Enum

    Public Enum TXR_REP
        CLAMP = 0
        REPEAT = 1
        MIRROR = 2
    End Enum

    Public Enum RUL_TYPE
        ISOPAR = 0
        MINDIST = 1
        ISOPAR_SMOOTH = 2
    End Enum

    ''' <summary>
    ''' Values 0-2 choose one corner style. MEDIA_INTDZ, FORCE_OPEN and NO_VERTLINE are distinct
    ''' bits above them, so Or-ing one onto a style stays decodable, for example CHAMFER Or
    ''' FORCE_OPEN = 9.
    ''' </summary>
    Public Enum OFF_TYPE
        FILLET = 0
        CHAMFER = 1
        EXTEND = 2
        MEDIA_INTDZ = 4
        FORCE_OPEN = 8
        NO_VERTLINE = &H10
    End Enum

    ''' <summary>
    ''' A 3x3 grid numbered row by row from 1, so row = (v - 1) \ 3 and column = (v - 1) Mod 3. For
    ''' example, MC = 5 gives row 1, column 1.
    ''' </summary>
    Public Enum INS_POS
        TL = 1
        TC = 2
        TR = 3
        ML = 4
        MC = 5
        MR = 6
        BL = 7
        BC = 8
        BR = 9
    End Enum

    ''' <summary>
    ''' No explicit values: members number 0, 1, 2 in order, so inserting or reordering shifts every
    ''' later value.
    ''' </summary>
    Public Enum CDS_LINMEAS
        INCHES
        MM
        FROMUI
    End Enum

    ''' <summary>
    ''' Same implicit numbering, 0-3; NONE is 0 and therefore the default.
    ''' </summary>
    Public Enum LINDIM_TYPE
        NONE
        HORIZONTAL
        VERTICAL
        ALIGNED
    End Enum

    ' Tipo Utensile
    Public Enum MCH_TF
        ''' <summary>
        ''' One bit per tool family, from &amp;H100 to &amp;H8000. MCH_TY below uses these as its
        ''' high part.
        ''' </summary>
        DRILLBIT = &H100
        SAWBLADE = &H200
        MILL = &H400
        MORTISE = &H800
        CHISEL = &H1000
        WATERJET = &H2000
        COMPO = &H4000
        PROBE = &H8000
    End Enum

    ' Tipo Eseguibile, per ciascun gruppo solo uno può essere acceso
    Public Enum MCH_MY
        NONE = 0
        DRILLING = &H200
        SAWING = &H400
        MILLING = &H800
        POCKETING = &H1000
        MORTISING = &H2000
        SAWROUGHING = &H4000
        SAWFINISHING = &H8000
        GENMACHINING = &H10000
        CHISELING = &H20000
        SURFROUGHING = &H40000
        SURFFINISHING = &H80000
        WATERJETTING = &H100000
        FIVEAXISMILLING = &H200000
        PROBING = &H400000
    End Enum

    ' Tipo Output, per ciascun gruppo uno o più possono essere accesi
    Public Enum MCH_OY
        ''' <summary>
        ''' Each machining kind has the same bit here as in MCH_MY. DISP at &amp;H100 exists only in
        ''' this enum.
        ''' </summary>
        NONE = 0
        DISP = &H100                        ' eventuali Disp (nullo se DISP_NULL)
        DRILLING = &H200
        SAWING = &H400
        MILLING = &H800
        POCKETING = &H1000
        MORTISING = &H2000
        SAWROUGHING = &H4000
        SAWFINISHING = &H8000
        GENMACHINING = &H10000
        CHISELING = &H20000
        SURFROUGHING = &H40000
        SURFFINISHING = &H80000
        WATERJETTING = &H100000
        FIVEAXISMILLING = &H200000
        PROBING = &H400000
    End Enum

    ' Livello di Dettaglio
    Public Enum MCH_LOOK
        NONE = -1
        TAB = 0                             ' Tabella e Utensili
        TAB_TOOL = 1                        ' Tabella, Utensili e Teste
        TAB_HEAD = 2                        ' Tabella e Teste
        ALL = 3                             ' Tutto
    End Enum

    Public Enum MCH_TY
        [NONE] = 0
        ''' <summary>
        ''' Each value is an MCH_TF family bit plus a variant in the low byte: MILL_POLISHING =
        ''' &amp;H402 = MILL (&amp;H400) + 2, and &amp;H402 And &amp;HFF00 gives back &amp;H400.
        ''' </summary>
        DRILL_STD = &H100
        DRILL_LONG = &H101
        SAW_STD = &H200
        SAW_FLAT = &H201
        MILL_STD = &H400
        MILL_NOTIP = &H401
        MILL_POLISHING = &H402
        MORTISE_STD = &H800
        CHISEL_STD = &H1000
        WATERJET = &H2000
        COMPO = &H4000
        PROBE = &H8000
    End Enum

    ''' <summary>
    ''' BOTH = 3 equals INNER Or OUTER.
    ''' </summary>
    Public Enum MCH_TC
        [NO] = 0
        INNER = 1
        OUTER = 2
        [BOTH] = 3
    End Enum

    ''' <summary>
    ''' Values are tens plus an index: 1-2 are plain choices, 11-16 give one axis direction each
    ''' (ADIR_XP = 11 through ADIR_ZM = 16), and 21-22 are the NEAR/FAR pair. Values 3-10 and 17-20
    ''' name nothing.
    ''' </summary>
    Public Enum MCH_SCC
        NONE = 0
        STD = 1
        OPPOSITE = 2
        ADIR_XP = 10 + 1
        ADIR_XM = 10 + 2
        ADIR_YP = 10 + 3
        ADIR_YM = 10 + 4
        ADIR_ZP = 10 + 5
        ADIR_ZM = 10 + 6
        ADIR_NEAR = 20 + 1
        ADIR_FAR = 20 + 2
    End Enum

    Public Enum MCH_TP
        ''' <summary>
        ''' Members fall into blocks starting at &amp;H1000, &amp;H2000, &amp;H4000 and &amp;H8000,
        ''' numbered upward by one within each block. EXIT_ has an underscore because Exit is a
        ''' reserved word.
        ''' </summary>
        NONE = 0
        ACTIVE = &H1000
        CORR = &H2000
        EXIT_ = &H2001
        TYPE = &H2002
        COOLANT = &H2003
        CORNRAD = &H4000
        DIAM = &H4001
        TOTDIAM = &H4002
        FEED = &H4003
        ENDFEED = &H4004
        STARTFEED = &H4005
        TIPFEED = &H4006
        LEN = &H4007
        TOTLEN = &H4008
        MAXMAT = &H4009
        LONOFFSET = &H400A
        RADOFFSET = &H400B
        SPEED = &H400C
        SIDEANG = &H400D
        MAXSPEED = &H400E
        THICK = &H400F
        MAXABSORPTION = &H4010
        MINFEED = &H4011
        DIST = &H4012
        STEMDIAM = &H4013
        CORE = &H4014

        DRAW = &H8000
        HEAD = &H8001
        NAME = &H8002
        SYSNOTES = &H8003
        USERNOTES = &H8004
        TCPOS = &H8005
        UUID = &H8006
    End Enum

    ''' <summary>
    ''' Same block layout as MCH_TP, but a shared name has a different number here: FEED is
    ''' &amp;H4003 in MCH_TP and &amp;H4001 here, so the two enums are not interchangeable.
    ''' </summary>
    Public Enum MCH_MP
        NONE = 0
        INVERT = &H1000
        LEAVETAB = &H1001
        TOOLINVERT = &H1002
        PROBING = &H1003
        LIHOLE = &H1004
        OSCENABLE = &H1005

        TYPE = &H2000
        WORKSIDE = &H2001
        HEADSIDE = &H2002
        LEADINTYPE = &H2003
        EXTLINKTYPE = &H2004
        LEADOUTTYPE = &H2005
        CURVEUSE = &H2006
        STEPTYPE = &H2007
        SUBTYPE = &H2008
        LEADLINKTYPE = &H2009
        SOLCHOICETYPE = &H200A
        FACEUSE = &H200B
        EXTCORNERTYPE = &H200C
        INTCORNERTYPE = &H200D
        CORNERSLOWPERC = &H200E
        LPTURNS = &H200F
        HPTURNS = &H2010
        TABMIN = &H2011
        TABMAX = &H2012

        SPEED = &H4000
        FEED = &H4001
        STARTFEED = &H4002
        ENDFEED = &H4003
        TIPFEED = &H4004
        OFFSR = &H4005
        OFFSL = &H4006
        DEPTH = &H4007
        SIDEANGLE = &H4008
        APPROX = &H4009
        STARTPOS = &H400A
        STARTSLOWLEN = &H400B
        ENDSLOWLEN = &H400C
        THROUADDLEN = &H400D
        STEP_ = &H400E
        RETURNPOS = &H400F
        OVERLAP = &H4010
        TABLEN = &H4011
        TABDIST = &H4012
        TABHEIGHT = &H4013
        TABANGLE = &H4014
        LITANG = &H4015
        LIPERP = &H4016
        LIELEV = &H4017
        LICOMPLEN = &H4018
        LOTANG = &H4019
        LOPERP = &H401A
        LOELEV = &H401B
        LOCOMPLEN = &H401C
        STARTADDLEN = &H401D
        ENDADDLEN = &H401E
        OFFSET = &H401F
        STEPEXTARC = &H4020
        STEPINTARC = &H4021
        SIDESTEP = &H4022
        VERTFEED = &H4023
        STEPSIDEANG = &H4024
        OVERL = &H4025
        STEPBACK = &H4026
        STEPSIDEANGBACK = &H4027
        BACKFEED = &H4028
        LIHOLERAD = &H4029
        FORWARDANGLE = &H402A
        PROBINGMINDIST = &H402B
        PROBINGMAXDIST = &H402C
        CORNERSLOWLEN = &H402D
        THICKREF = &H402E
        OSCHEIGHT = &H402F
        OSCRAMPLEN = &H4030
        OSCFLATLEN = &H4031
        SIDEANGFEED = &H4032
        STEPLAST = &H4033
        EPICYCLESRAD = &H4034
        EPICYCLESDIST = &H4035
        SUBSTEP = &H4036

        NAME = &H8000
        TOOL = &H8001
        DEPTH_STR = &H8002
        TUUID = &H8003
        UUID = &H8004
        SYSNOTES = &H8005
        USERNOTES = &H8006
        OVERLAP_STR = &H8007
        OFFSET_STR = &H8008
        INITANGS = &H8009
        BLOCKEDAXIS = &H800A
    End Enum

    ''' <summary>
    ''' Signed offset from the current item: -1, 0 or +1.
    ''' </summary>
    Public Enum MCH_PTM
        [CURR] = 0
        BEFORE = -1
        [AFTER] = 1
    End Enum

    Public Enum MCH_SA
        NEVER = 0
        GEN_PLANE = 1
        NO_XY_PLANE = 2
        [ALWAYS] = 3
    End Enum

    Public Enum MCH_CR
        TL = 1
        TR = 2
        BL = 3
        BR = 4
    End Enum

    Public Enum MCH_WATERJET_WS
        CENTER = 0
        LEFT = 1
        RIGHT = 2
    End Enum

    Public Enum MCH_WATERJET_IC
        NONE = 0
        SLOW = 1
        SLOW_FULL = 2
    End Enum

    Public Enum MCH_WATERJET_EC
        NONE = 0
        SLOW = 1
        LOOP_ = 2
    End Enum

    Public Enum MCH_WATERJET_LI
        NONE = 0
        LINEAR = 1
        TANGENT = 2
    End Enum

    ''' <summary>
    ''' AS_LI is 4 here and in MCH_MIL_LO but 3 in MCH_SURFFIN_LO, so a lead-out value cannot be
    ''' carried between these enums by number.
    ''' </summary>
    Public Enum MCH_WATERJET_LO
        NONE = 0
        LINEAR = 1
        TANGENT = 2
        AS_LI = 4
    End Enum

    Public Enum MCH_SAW_HS
        LEFT = 1
        RIGHT = 2
    End Enum

    Public Enum MCH_SAW_WS
        CENTER = 0
        LEFT = 1
        RIGHT = 2
    End Enum

    Public Enum MCH_SAWROU_HS
        LEFT = 1
        RIGHT = 2
    End Enum

    Public Enum MCH_SAW_CU
        SKIP = 0
        APPROX = 1
        CONVEX = 2
        KEEP = 3
    End Enum

    Public Enum MCH_SAW_LI
        CENT = 0
        STRICT = 1
        OUT = 2
        EXT_CENT = 3
        EXT_OUT = 4
    End Enum

    ''' <summary>
    ''' EXT and EXT_CENT both equal 2, so a stored 2 cannot tell them apart, and converting 2 back
    ''' to a name may give either one.
    ''' </summary>
    Public Enum MCH_SAW_LO
        CENT = 0
        STRICT = 1
        EXT = 2
        EXT_CENT = 2
        OUT = 3
        EXT_OUT = 4
    End Enum

    Public Enum MCH_SAW_EL
        CENT = 0
        EXT_PREV = 1
        EXT_NEXT = 2
        EXT_BOTH = 3
    End Enum

    Public Enum MCH_SAW_ST
        ZIGZAG = 0
        ONEWAY = 1
        TOANDFROM = 2
    End Enum

    ''' <summary>
    ''' The basic kinds use 0-3 and their variants use 10-12: SPECIAL_LINES = 10 + LINES,
    ''' LEFT_CONVEX_LINES = 10 + LEFT_LINES, and RIGHT_CONVEX_LINES = 10 + RIGHT_LINES. ARCS has no
    ''' variant.
    ''' </summary>
    Public Enum APP_TYPE
        LINES = &H0
        SPECIAL_LINES = &HA
        LEFT_LINES = &H1
        LEFT_CONVEX_LINES = &HB
        RIGHT_LINES = &H2
        RIGHT_CONVEX_LINES = &HC
        ARCS = &H3
    End Enum

    Public Enum SLI_TYPE
        NONE = 0
        IN_ = 1
        OUT_ = 2
        TG_INI = 3
        TG_FIN = 4
        TOUCH = 5
    End Enum

    ''' <summary>
    ''' CENT is 0 here but 1 in MCH_SAWFIN_LL.
    ''' </summary>
    Public Enum MCH_SAWROU_LL
        CENT = 0
        EXT = 1
        INT = 2
    End Enum

    Public Enum MCH_SAWROU_ST
        ZIGZAG = 0
        ONEWAY = 1
        ZCONST = 2
    End Enum

    Public Enum MCH_SAWFIN_LL
        STD = 0
        CENT = 1
        EXT = 2
    End Enum

    Public Enum MCH_SAWFIN_ST
        ZIGZAG = 0
        ONEWAY = 1
    End Enum

    Public Enum MCH_SAWFIN_SUB
        ALONG = 0
        ACROSS = 1
    End Enum

    Public Enum MCH_SAWFIN_HS
        LEFT = 1
        RIGHT = 2
    End Enum

    Public Enum MCH_MIL_WS
        CENTER = 0
        LEFT = 1
        RIGHT = 2
    End Enum

    Public Enum MCH_MIL_LI
        NONE = 0
        LINEAR = 1
        TANGENT = 2
        GLIDE = 3
        ZIGZAG = 4
        HELIX = 5
        TG_PERP = 6
    End Enum

    Public Enum MCH_MIL_LO
        NONE = 0
        LINEAR = 1
        TANGENT = 2
        GLIDE = 3
        AS_LI = 4
        PERP_TG = 5
    End Enum

    Public Enum MCH_MIL_ST
        ZIGZAG = 0
        ONEWAY = 1
        SPIRAL = 2
    End Enum

    Public Enum MCH_MIL_FU
        ''' <summary>
        ''' PARAL faces use 1-6, while ORTHO and ORTUP add a face number 1-7 to &amp;H20 and
        ''' &amp;H40 respectively. For example, ORTHO_LEFT = &amp;H25 = 37, and ORTUP_CONT =
        ''' &amp;H47 = 71.
        ''' </summary>
        [NONE] = 0
        PARAL_DOWN = 1
        PARAL_TOP = 2
        PARAL_FRONT = 3
        PARAL_BACK = 4
        PARAL_LEFT = 5
        PARAL_RIGHT = 6

        ORTHO_DOWN = &H20 + 1
        ORTHO_TOP = &H20 + 2
        ORTHO_FRONT = &H20 + 3
        ORTHO_BACK = &H20 + 4
        ORTHO_LEFT = &H20 + 5
        ORTHO_RIGHT = &H20 + 6
        ORTHO_CONT = &H20 + 7

        ORTUP_DOWN = &H40 + 1
        ORTUP_TOP = &H40 + 2
        ORTUP_FRONT = &H40 + 3
        ORTUP_BACK = &H40 + 4
        ORTUP_LEFT = &H40 + 5
        ORTUP_RIGHT = &H40 + 6
        ORTUP_CONT = &H40 + 7
    End Enum

    Public Enum MCH_POCK_LI
        NONE = 0
        GLIDE = 1
        ZIGZAG = 2
        HELIX = 3
    End Enum

    Public Enum MCH_POCK_LO
        NONE = 0
        GLIDE = 1
    End Enum

    Public Enum MCH_POCK_SUB
        ZIGZAG = 0
        ONEWAY = 1
        SPIRALIN = 2
        SPIRALOUT = 3
        CONFORMAL_ZIGZAG = 4
        CONFORMAL_ONEWAY = 5
    End Enum

    Public Enum MCH_MORTISE_WS
        LEFT = 1
        RIGHT = 2
    End Enum

    Public Enum MCH_MORTISE_ST
        ZIGZAG = 0
        ONEWAY = 1
    End Enum

    Public Enum MCH_MORTISE_FU
        ''' <summary>
        ''' The PARAL values match the 1-6 of MCH_MIL_FU, with no ORTHO or ORTUP range here.
        ''' </summary>
        NONE = 0
        PARAL_DOWN = 1
        PARAL_TOP = 2
        PARAL_FRONT = 3
        PARAL_BACK = 4
        PARAL_LEFT = 5
        PARAL_RIGHT = 6
    End Enum

    Public Enum MCH_CHISEL_WS
        LEFT = 1
        RIGHT = 2
    End Enum

    Public Enum MCH_SURFROU_LI
        NONE = 0
        GLIDE = 1
        ZIGZAG = 2
        HELIX = 3
    End Enum

    Public Enum MCH_SURFROU_LO
        NONE = 0
        GLIDE = 1
    End Enum

    Public Enum MCH_SURFROU_SUB
        ZIGZAG = 0
        ONEWAY = 1
        SPIRALIN = 2
        SPIRALOUT = 3
        CONFORMAL_ZIGZAG = 4
        CONFORMAL_ONEWAY = 5
    End Enum

    Public Enum MCH_SURFFIN_LI
        NONE = 0
        LINEAR = 1
        TANGENT = 2
    End Enum

    Public Enum MCH_SURFFIN_LO
        NONE = 0
        LINEAR = 1
        TANGENT = 2
        AS_LI = 3
    End Enum

    Public Enum MCH_SURFFIN_SUB
        ZIGZAG = 0
        ONEWAY = 1
        SPIRALIN = 2
        SPIRALOUT = 3
        Z_CONST = 4
        OPTIMAL = 5
        PROJECT = 6
    End Enum

    Public Enum MCH_EMPTY
        NEED_GEOM = 0
        NEED_ONE_TP_OK = 1
        NEED_ALL_TP_OK = 2
    End Enum

    Public Enum MCH_SIM_ST
        UI_NULL = &H0
        UI_STOP = &H1
        UI_PLAY = &H2
        UI_STEP = &H3
        UI_PAUSE = &H4
    End Enum

    Public Enum MCH_SIM
        ''' <summary>
        ''' Plain codes 0-7, not bits, despite the hexadecimal notation.
        ''' </summary>
        OK = &H0
        END_STEP = &H1
        END_ = &H2
        STOP_ = &H3
        OUTSTROKE = &H4
        DIR_ERR = &H5
        COLLISION = &H6
        ERR = &H7
    End Enum

    Public Enum MCH_GP
        ''' <summary>
        ''' Same block layout as MCH_TP and MCH_MP, numbered upward within the &amp;H1000,
        ''' &amp;H2000 and &amp;H4000 blocks.
        ''' </summary>
        NONE = 0
        COMP3A = &H1000
        COMP5A = &H1001
        SPLITARCS = &H2000
        SAFEZ = &H4000
        EXTRALONCUTREG = &H4001
        EXTRARONDRIREG = &H4002
        HOLEDIAMTOLER = &H4003
        EXTSAWARCMINRAD = &H4004
        INTSAWARCMAXSIDEANG = &H4005
        SAFEAGGRBOTTZ = &H4006
        MAXDEPTHSAFE = &H4007
        APPROXLINTOL = &H4008
    End Enum

    ''' <summary>
    ''' Pairs an integer flag with a double parameter. A FlagPar created without arguments holds 0
    ''' and 0.0.
    ''' </summary>
    Public Structure FlagPar
        Public nFlag As Integer
        Public dPar As Double
        Public Sub New(ByVal nF As Integer, ByVal dP As Double)
            Me.nFlag = nF
            Me.dPar = dP
        End Sub
    End Structure

    Public Enum CCREGC
        NULL = 0
        [IN1] = 1
        [IN2] = 2
        [SAME] = 3
        OUT = 4
        INTERS = 5
    End Enum

    Public Enum FPC_TYPE
        NGE = 0             ' definito da file nge esterno
        REGION = 1          ' definito da una regione
        LAYER = 2           ' definito da tutte le curve di un layer
        CLOSEDCURVE = 3     ' definito da una curva chiusa
    End Enum

    Public Enum FMI_TYPE
        ''' <summary>
        ''' Bits that combine: LI Or RM Or LO = 7 selects all three.
        ''' </summary>
        NONE = 0
        LI = 1      'LeadIn
        RM = 2      'RemoveMat
        LO = 4      'LeadOut
    End Enum

    Public Enum CAR_RES
        ''' <summary>
        ''' LI_LO_OK = 3 is LI_OK Or LO_OK, and INTERF = 0 has neither bit.
        ''' </summary>
        INTERF = 0
        LI_OK = 1
        LO_OK = 2
        LI_LO_OK = 3
    End Enum

#End Region

End Module
