/*
 * Declares managed views of COM types in the TBD namespace: two enums and two dual interfaces, one
 * with factor, value, type and an hourly indexer, and one with weather-year fields plus day and
 * annual-parameter calls. Each interface carries ComImport and a Guid, so the runtime binds it to
 * the existing COM interface with that IID rather than defining a new one. Every member has a
 * DispId and MarshalAs settings for each value that crosses the boundary. Warning CS1591 for
 * missing XML comments is switched off here and restored at the end.
 */
#pragma warning disable CS1591


namespace TBD
{
	using System.Runtime.InteropServices;
	
	
	
	/// <summary>
	///Dokumentation für ProfileTypes
	/// </summary>
	public enum ProfileTypes
	{
		
		/// <summary>
		///Dokumentation für ticValueProfile
		/// </summary>
		ticValueProfile = 1,
		
		/// <summary>
		///Dokumentation für ticHourlyProfile
		/// </summary>
		ticHourlyProfile = 2,
		
		/// <summary>
		///Dokumentation für ticYearlyProfile
		/// </summary>
		ticYearlyProfile = 3,
		
		/// <summary>
		///Dokumentation für ticFunctionProfile
		/// </summary>
		ticFunctionProfile = 4,
		
		/// <summary>
		///Dokumentation für ticYearlyFunctionProfile
		/// </summary>
		ticYearlyFunctionProfile = 5,
		
		/// <summary>
		///Dokumentation für ticHourlyFunctionProfile
		/// </summary>
		ticHourlyFunctionProfile = 6,
	}
	
	/// <summary>
	/// InterfaceIsDual exposes the members both as vtable slots, taken in declaration order, and
	/// through IDispatch by DispId, so reordering members or changing a DispId breaks calls into
	/// the COM object.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.GuidAttribute("91276E92-C14F-4647-B7DD-4B4F5746BF2F")]
	[System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual)]
	public interface IProfile
	{
		
		/// <summary>
		/// Getter and setter share DispId 1, as a COM property get and put share one dispatch id.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1)]
		float factor
		{
			// R4 fixes the value as a 4-byte float, matching C# float; InternalCall means the
			// runtime routes the call through the COM wrapper, with no managed body.
			[System.Runtime.InteropServices.DispIdAttribute(1)]
			[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.R4)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			get;
			// The param: target puts this MarshalAs on the setter's implicit value argument rather
			// than on the property.
			[System.Runtime.InteropServices.DispIdAttribute(1)]
			[param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.R4)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			set;
		}
		
		/// <summary>
		/// Second float property under DispId 2, with the same get and put pattern as factor.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(2)]
		float value
		{
			// Without PreserveSig, a failing HRESULT from this getter is turned into a .NET
			// exception by the interop layer.
			[System.Runtime.InteropServices.DispIdAttribute(2)]
			[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.R4)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			get;
			[System.Runtime.InteropServices.DispIdAttribute(2)]
			[param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.R4)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			set;
		}
		
		/// <summary>
		/// The enum crosses as its underlying 32-bit integer (I4), so any int from the COM side
		/// casts to ProfileTypes even if it matches no named member; the named values start at 1,
		/// so 0 has none.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(3)]
		TBD.ProfileTypes type
		{
			// I4 keeps the managed enum width equal to the native 4-byte integer.
			[System.Runtime.InteropServices.DispIdAttribute(3)]
			[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.I4)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			get;
			[System.Runtime.InteropServices.DispIdAttribute(3)]
			[param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.I4)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			set;
		}
		
		/// <summary>
		/// IndexerName renames the indexer from the default Item to hourlyValues, while C# callers
		/// still write profile[index].
		/// </summary>
		[System.Runtime.CompilerServices.IndexerName("hourlyValues")]
		[System.Runtime.InteropServices.DispIdAttribute(13)]
		float this[[System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.I4)] int index]
		{
			// PreserveSig makes the runtime call this slot with exactly the declared signature,
			// the float being the native return value rather than an out value behind an HRESULT,
			// so no HRESULT is checked or turned into an exception.
			[System.Runtime.InteropServices.DispIdAttribute(13)]
			[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.R4)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			get;
			// The setter also uses PreserveSig, so nothing it returns natively is inspected; the
			// index goes as I4 and the value as R4.
			[System.Runtime.InteropServices.DispIdAttribute(13)]
			[param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.R4)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			set;
		}
	}
	
	/// <summary>
	///Dokumentation für ConstructionTypes
	/// </summary>
	public enum ConstructionTypes
	{
		
		/// <summary>
		///Dokumentation für tcdOpaqueConstruction
		/// </summary>
		tcdOpaqueConstruction = 1,
		
		/// <summary>
		///Dokumentation für tcdTransparentConstruction
		/// </summary>
		tcdTransparentConstruction = 2,
	}
	
	/// <summary>
	/// Same binding as IProfile: the Guid must equal the COM interface's IID, and dual dispatch
	/// makes member order and DispIds both significant; the order of these attributes has no
	/// effect.
	/// </summary>
	[System.Runtime.InteropServices.ComImportAttribute()]
	[System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual)]
	[System.Runtime.InteropServices.GuidAttribute("79ECC724-EB49-4812-8D52-7FF8AA99B54E")]
	public interface IWeatherYear
	{
		
		/// <summary>
		/// DispIds are scoped to each interface, so reusing ids that IProfile also uses causes no
		/// clash.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(7)]
		string name
		{
			// BStr marshals the text as a COM BSTR, converted to a new .NET string on each read.
			[System.Runtime.InteropServices.DispIdAttribute(7)]
			[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			get;
			// On write the .NET string is copied into a BSTR for the call.
			[System.Runtime.InteropServices.DispIdAttribute(7)]
			[param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			set;
		}
		
		[System.Runtime.InteropServices.DispIdAttribute(8)]
		string description
		{
			// Each access is a separate call into the COM object, so reading description twice
			// fetches it twice.
			[System.Runtime.InteropServices.DispIdAttribute(8)]
			[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			get;
			[System.Runtime.InteropServices.DispIdAttribute(8)]
			[param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			set;
		}
		
		/// <summary>
		/// Held as a 4-byte float (R4), so widening it to double keeps its value exactly but adds
		/// no precision.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1)]
		float latitude
		{
			// Marshalled as R4 in both directions, like the other float members of this interface.
			[System.Runtime.InteropServices.DispIdAttribute(1)]
			[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.R4)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			get;
			// Writing latitude changes the COM object's own value; no managed copy is kept.
			[System.Runtime.InteropServices.DispIdAttribute(1)]
			[param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.R4)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			set;
		}
		
		[System.Runtime.InteropServices.DispIdAttribute(2)]
		float longitude
		{
			[System.Runtime.InteropServices.DispIdAttribute(2)]
			[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.R4)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			get;
			[System.Runtime.InteropServices.DispIdAttribute(2)]
			[param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.R4)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			set;
		}
		
		/// <summary>
		/// timeZone is a float too, so fractional values can be represented.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(3)]
		float timeZone
		{
			[System.Runtime.InteropServices.DispIdAttribute(3)]
			[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.R4)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			get;
			[System.Runtime.InteropServices.DispIdAttribute(3)]
			[param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.R4)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			set;
		}
		
		/// <summary>
		/// year is the only integer property of this interface, marshalled as I4 rather than R4.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(4)]
		int year
		{
			[System.Runtime.InteropServices.DispIdAttribute(4)]
			[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.I4)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			get;
			[System.Runtime.InteropServices.DispIdAttribute(4)]
			[param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.I4)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			set;
		}
		
		/// <summary>
		/// groundTemperature and altitude repeat the float R4 get and put pattern under DispIds 5
		/// and 6.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(5)]
		float groundTemperature
		{
			[System.Runtime.InteropServices.DispIdAttribute(5)]
			[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.R4)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			get;
			[System.Runtime.InteropServices.DispIdAttribute(5)]
			[param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.R4)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			set;
		}
		
		[System.Runtime.InteropServices.DispIdAttribute(6)]
		float altitude
		{
			[System.Runtime.InteropServices.DispIdAttribute(6)]
			[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.R4)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			get;
			[System.Runtime.InteropServices.DispIdAttribute(6)]
			[param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.R4)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			set;
		}
		
		/// <summary>
		/// The returned interface pointer is wrapped for TBD.WeatherDay; with PreserveSig it is the
		/// native return value, and the day index goes across as I4.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(9)]
		[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		TBD.WeatherDay weatherDays([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.I4)] int day);
		
		/// <summary>
		/// UnmanagedType.Struct sends vals as a VARIANT, so the object is converted to that form
		/// for the call; param crosses as I4, and with PreserveSig and void nothing is returned or
		/// checked.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(11)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		void SetAnnualParameter([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vals, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.I4)] int param);
	}
}
#pragma warning restore CS1591
