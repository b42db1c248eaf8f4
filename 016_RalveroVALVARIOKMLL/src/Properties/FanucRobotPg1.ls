/PROG  STYLE_PRG_01
/ATTR
OWNER		= MNEDITOR;
COMMENT		= "ワーク搬送 機種1";
PROG_SIZE	= 640;
LINE_COUNT	= 9;
DEFAULT_GROUP	= 1,*,*,*,*;
/MN
   1:  UFRAME_NUM=1 ;
   2:  UTOOL_NUM=1 ;
   3:  !ワーク取出し ;
   4:J P[1] 100% FINE    ;
   5:L P[2] 500mm/sec FINE    ;
   6:  RO[1]=ON ;
   7:  WAIT   0.50(sec) ;
   8:L P[1] 500mm/sec FINE    ;
   9:J P[3] 100% FINE    ;
/POS
P[1]{
   GP1:
	UF : 1, UT : 1,		CONFIG : 'N U T, 0, 0, 0',
	X =   500.000  mm,	Y =     0.000  mm,	Z =   300.000  mm,
	W =   180.000 deg,	P =     0.000 deg,	R =     0.000 deg
};
/END
