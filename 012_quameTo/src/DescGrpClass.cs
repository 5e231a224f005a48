/*
 * Exposes a COM coclass to managed code through extern methods that have no managed body and are
 * dispatched by the runtime to the registered COM object. Its member set matches the other record
 * classes, but its dispatch IDs start two lower. IDs taken from a sibling class would therefore
 * point at the wrong member.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameTo
{
	/// <summary>
	/// The Guid is the class identifier COM uses to locate and create the object when this class is
	/// constructed.
	/// </summary>
	[ComImport]
	[Guid("01375221-8ED8-418E-928D-EC3DCFB881BC")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	public class DescGrpClass : _DescGrp, DescGrp
	{
		/// <summary>
		/// The IDs run from 1610809368 at Clear to 1610809383 at LastRec. For example, Add is
		/// 1610809370 here, which is the ID Clear has in DeptInfClass.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809368)]
		public virtual extern void Clear();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809369)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

		/// <summary>
		/// If Options is omitted by a C# caller, the default value of DatabaseAddConstants is
		/// passed.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809370)]
		public virtual extern bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809371)]
		public virtual extern bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809372)]
		public virtual extern bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809373)]
		public virtual extern bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809374)]
		public virtual extern bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809375)]
		public virtual extern bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);

		/// <summary>
		/// ListToFill is typed object but marshaled as IDispatch, so the argument must be a
		/// COM-visible object.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809376)]
		public virtual extern bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

		/// <summary>
		/// UpdateRec and AddRec accept a DescGrp interface pointer, so either a DescGrpClass
		/// instance or any other DescGrp implementation can be passed.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809377)]
		public virtual extern void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] DescGrp Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809378)]
		public virtual extern void AddRec([In][MarshalAs(UnmanagedType.Interface)] DescGrp Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809379)]
		public virtual extern bool GotoRec([In] int Index);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809380)]
		public virtual extern bool FirstRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809381)]
		public virtual extern bool NextRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809382)]
		public virtual extern bool PrevRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809383)]
		public virtual extern bool LastRec();
	}
}
