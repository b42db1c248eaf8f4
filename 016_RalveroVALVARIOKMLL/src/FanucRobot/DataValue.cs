/*
 * Reads two kinds of FANUC robot data: alarm history and the current position. Each Init registers
 * a data object on the device's DataTable and logs the call. GetValues or GetValue then fills
 * Result records through ref parameters. In debug mode they are filled from DebugKeys or random
 * values instead. A Result's ToLogString turns it into one log line. An instance made with new
 * rather than Init has no data object, so Valid is false and every read takes the invalid branch.
 */
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.NcLib;
using Ralvero.VALVARIO.KMLL;

using System.Runtime.CompilerServices;

namespace Ralvero.VALVARIO.KMLL.FanucRobot
{
	public class AlarmValue
	{
		private RobotDevice Dev { get; set; }
		private FRRJIf.DataAlarm Obj { get; set; }
		/// <summary>
		/// False both before registration, when Obj is null, and when the registered object reports
		/// itself invalid.
		/// </summary>
		public bool Valid => Obj?.Valid ?? false;
		public string Name { get; private set; } = "";
		/// <summary>
		/// The alarmCount given to Init; GetValues reads entries 1 through this number.
		/// </summary>
		public int InitCount { get; private set; }

		public static AlarmValue Init( RobotDevice dev, string name, FRRJIf.FRIF_DATA_TYPE type, int alarmCount, int alarmMessageMode = 0 )
		{
			var ret = new AlarmValue() { Dev = dev, Name = name, InitCount = alarmCount };
			ret.Obj = dev.DataTable.AddAlarm( type: type, alarmCount: alarmCount, alarmMessageMode: alarmMessageMode );
			Program.AddDetailLog( Current.TypeAndMethodName, $"<{name}> : type={type}, alarmCount={alarmCount}, alarmMessageMode={alarmMessageMode}"  );
			return ret;
		}
		public List<Result> GetValues()
		{
			var ret = new List<Result>();

			// The index is one-based, so InitCount 3 yields Results with Count 1, 2 and 3; zero or
			// less yields an empty list.
			for ( var no = 1; no <= InitCount; no++ )
			{
				var x = new Result() { Name = Name, Count = no };
				// The Result is added before the read, so a read that throws still leaves an entry
				// with its Count set and Valid at its default of false.
				ret.Add( x );
				Skin.ExceptionResult( $"<{Name}> GetValue", () =>
				{
					if ( Valid.Not() ) Program.ThrowException( $"<{Name}> is invalid." );
					if ( Dev.IsDebug )
					{
						// In debug mode every entry gets the same values; only the AlarmNumber and
						// AlarmMessage keys are used, and Valid becomes true even if neither key
						// is present.
						foreach ( var (n, v) in Dev.DebugKeys )
						{
							switch ( n )
							{
								case "AlarmNumber": x.AlarmNumber = v.ToShort(); break;
								case "AlarmMessage": x.AlarmMessage = v; break;
							}
						}
						x.Valid = true;
					}
					else
						x.Valid = Obj.GetValue( no,
							ref x.AlarmID,
							ref x.AlarmNumber, ref x.CID, ref x.CNumber, ref x.Severity,
							ref x.Year, ref x.Month, ref x.Day, ref x.Hour, ref x.Minute, ref x.Second,
							ref x.AlarmMessage, ref x.CauseAlarmMessage, ref x.SeverityMessage,
							Dev.Encode );
				} );
			}
			return ret;
		}

		/// <summary>
		/// Its data members are fields, not properties, because they are passed by ref to
		/// Obj.GetValue, and C# cannot pass a property by ref.
		/// </summary>
		public record Result
		{
			public string Name { get; set; } = "";
			public bool Valid { get; set; }
			public int Count { get; set; }

			public short AlarmID;
			public short AlarmNumber;
			public short CID;
			public short CNumber;
			public short Severity;
			public short Year;
			public short Month;
			public short Day;
			public short Hour;
			public short Minute;
			public short Second;
			public string AlarmMessage = "";
			public string CauseAlarmMessage = "";
			public string SeverityMessage = "";

			public string ToLogString()
			{
				if ( Valid.Not() ) return $"<{Name}:Result> data is invalid.";
				var ss = new List<string>();
				ss.Add( $"{nameof(Count)}={Count}" );
				ss.Add( $"{nameof(AlarmID)}={AlarmID}" );
				ss.Add( $"{nameof(AlarmNumber)}={AlarmNumber}" );
				ss.Add( $"{nameof(CID)}={CID}" );
				ss.Add( $"{nameof(CNumber)}={CNumber}" );
				ss.Add( $"{nameof(Severity)}={Severity}" );
				// The parts are not zero-padded, so Hour 9, Minute 5 and Second 3 print as 9:5:3.
				ss.Add( $"DateTime={Year}/{Month}/{Day} {Hour}:{Minute}:{Second}" );
				// Empty or null messages are left out of the line rather than printed as blank.
				if ( AlarmMessage.IsNullOrEmpty().Not() ) ss.Add( $"AlarmMessage={AlarmMessage}" );
				if ( CauseAlarmMessage.IsNullOrEmpty().Not() ) ss.Add( $"CauseAlarmMessage={CauseAlarmMessage}" );
				if ( SeverityMessage.IsNullOrEmpty().Not() ) ss.Add( $"SeverityMessage={SeverityMessage}" );
				return $"<{Name}:Result> {ss.JoinStr( " " )}";
			}
		}
	}
	//--------------------------------------------------
	public class CurPosValue
	{
		private RobotDevice Dev { get; set; }
		private FRRJIf.DataCurPos Obj { get; set; }
		public bool Valid => Obj?.Valid ?? false;
		public string Name { get; private set; } = "";

		public static CurPosValue Init( RobotDevice dev, string name, FRRJIf.FRIF_DATA_TYPE type, int group, int uf )
		{
			var ret = new CurPosValue() { Dev = dev, Name = name };
			ret.Obj = dev.DataTable.AddCurPosUF( type: type, group: group, uf: uf );
			Program.AddDetailLog( Current.TypeAndMethodName, $"<{name}> : type={type}, group={group}, uf={uf}" );
			return ret;
		}

		public Result GetValue()
		{
			var ret = new Result() { Name = Name };
			Skin.ExceptionResult( $"<{Name}> GetValue", () =>
			{
				if ( Valid.Not() ) Program.ThrowException( $"<{Name}> is invalid." );
				if ( Dev.IsDebug )
				{
					string type;
					// A missing RobotAxisValueType key counts as empty, which is handled the same
					// way as "1".
					if ( Dev.DebugKeys.TryGetValue( "RobotAxisValueType", out type ).Not() ) type = "";
					// With "1" or empty, all nine values are random within -100 to 100. With "2"
					// they are all 100. With "3" the six hand-position values are 100 and the
					// three added axes are random. Any other value falls back to the all-random
					// case.
					if ( type.IsNullOrEmpty() || ( type == "1" ) ) ret.Xyzwpr = Utils.GetRandoms<float>( ret.Xyzwpr.Length, new Range<float>( -100, 100 ) );
					else if ( type == "2" ) ret.Xyzwpr = new float[] { 100, 100, 100, 100, 100, 100, 100, 100, 100 };
					else if ( type == "3" ) ret.Xyzwpr = new float[] { 100, 100, 100, 100, 100, 100, Utils.GetRandom<float>( -100, 100 ), Utils.GetRandom<float>( -100, 100 ), Utils.GetRandom<float>( -100, 100 ) };
					else ret.Xyzwpr = Utils.GetRandoms<float>( ret.Xyzwpr.Length, new Range<float>( -100, 100 ) );

					// UT is not set in debug mode and keeps its default of 0.
					ret.Config = Utils.GetRandoms<short>( ret.Config.Length, new Range<short>( 0, 6 ) );
					ret.Joint = Utils.GetRandoms<float>( ret.Joint.Length, new Range<float>( -100, 100 ) );
					ret.UF = 0;
					ret.ValidC = 0;
					ret.ValidJ = 0;

					ret.Valid = true;
				}
				else
					ret.Valid = Obj.GetValue( ref ret.Xyzwpr, ref ret.Config, ref ret.Joint, ref ret.UF, ref ret.UT, ref ret.ValidC, ref ret.ValidJ );
			} );
			return ret;
		}

		public record Result
		{
			public string Name { get; set; } = "";
			public bool Valid { get; set; }
			/// <summary>
			/// Typed as System.Array so it can be passed by ref to Obj.GetValue. Indexes 0 to 5
			/// hold the hand position X, Y, Z, W, P, R and indexes 6 to 8 hold the added axes, as
			/// the properties below read them.
			/// </summary>
			public System.Array Xyzwpr = new float[9];
			public System.Array Config = new short[7];
			public System.Array Joint = new float[9];
			public short UF;
			public short UT;
			public short ValidC;
			public short ValidJ;

			/// <summary>
			/// GetValue returns object, so each property unboxes the element with a cast to float.
			/// </summary>
			public float HandRobotAxisX => (float)Xyzwpr.GetValue( 0 );   //手先位置Ｘ
			public float HandRobotAxisY => (float)Xyzwpr.GetValue( 1 );   //手先位置Ｙ
			public float HandRobotAxisZ => (float)Xyzwpr.GetValue( 2 );   //手先位置Ｚ
			public float HandRobotAxisW => (float)Xyzwpr.GetValue( 3 );   //手先位置Ｗ
			public float HandRobotAxisP => (float)Xyzwpr.GetValue( 4 );   //手先位置Ｐ
			public float HandRobotAxisR => (float)Xyzwpr.GetValue( 5 );   //手先位置Ｒ
			public float AddAxis1 => (float)Xyzwpr.GetValue( 6 );   //付加軸1
			public float AddAxis2 => (float)Xyzwpr.GetValue( 7 );   //付加軸2
			public float AddAxis3 => (float)Xyzwpr.GetValue( 8 );   //付加軸3

			public string ToLogString()
			{
				if ( Valid.Not() ) return $"<{Name}:Result> data is invalid.";
				var ss = new List<string>();
				ss.Add( $"{nameof(UF)}={UF}" );
				ss.Add( $"{nameof(UT)}={UT}" );
				// Lone ":" entries split the groups, for example "UF=0 UT=0 : Xyzwpr=... :
				// Config=...".
				ss.Add( $":" );
				ss.Add( $"Xyzwpr={Xyzwpr.Cast<float>().Select( x => x.ToString() ).JoinStr( "," )}" );
				ss.Add( $":" );
				ss.Add( $"Config={Config.Cast<short>().Select( x => x.ToString() ).JoinStr( "," )}" );
				ss.Add( $":" );
				ss.Add( $"Joint={Joint.Cast<float>().Select( x => x.ToString() ).JoinStr( "," )}" );
				ss.Add( $"{nameof(ValidC)}={ValidC}" );
				ss.Add( $"{nameof(ValidJ)}={ValidJ}" );
				return $"<{Name}:Result> {ss.JoinStr( " " )}";
			}
		}
	}
}
