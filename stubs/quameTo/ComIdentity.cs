// Stand-in for the quameTo database component (COM server): what COM does for the component's
// classes. The callers create records with `New PartDat` (the COM class PartDatClass) and give
// them back with Marshal.ReleaseComObject, which accepts COM objects only. So `New X` stays a COM
// object (a runtime callable wrapper), and the object behind it is the stand-in's managed XStandIn,
// reached through Mono's COM-callable wrapper: when the stand-in assembly loads, each COM class is
// given a creation callback (Mono keeps these in ExtensibleClassFactory) that makes the XStandIn,
// as is the type that Type.GetTypeFromCLSID gives for its class ID.
// Mono's COM-callable wrapper cannot pass a DateTime; the interop passes it as an OLE date
// (a double), so the DateTime properties' slots get functions here that convert it.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    internal static partial class ComIdentity
    {
        private const int S_OK = 0;
        private const int E_FAIL = unchecked((int)0x80004005);

        [UnmanagedFunctionPointer(CallingConvention.StdCall)]
        private delegate int DateGetter(IntPtr self, IntPtr value);

        [UnmanagedFunctionPointer(CallingConvention.StdCall)]
        private delegate int DateSetter(IntPtr self, double value);

        // Per interface: the vtable slots of its DateTime properties and the functions that serve them.
        private static readonly Dictionary<Type, KeyValuePair<int, IntPtr>[]> DateSlots = new Dictionary<Type, KeyValuePair<int, IntPtr>[]>();
        private static readonly List<Delegate> KeptAlive = new List<Delegate>();

        [ModuleInitializer]
        internal static void RegisterClasses()
        {
            FieldInfo callbacks = typeof(ExtensibleClassFactory).GetField("hashtable", BindingFlags.NonPublic | BindingFlags.Static);
            var table = callbacks?.GetValue(null) as Hashtable;
            if (table == null) return;
            lock (table)
            {
                foreach (KeyValuePair<Type, Func<object>> standIn in StandIns)
                {
                    Func<object> create = standIn.Value;
                    var callback = new ObjectCreationDelegate(outer => Wrap(create()));
                    table[standIn.Key] = callback;
                    // Activator.CreateInstance(Type.GetTypeFromCLSID(class ID)) creates it too.
                    Type byClassId = Type.GetTypeFromCLSID(standIn.Key.GUID, null, false);
                    if (byClassId != null) table[byClassId] = callback;
                }
            }
        }

        /// <summary>The managed object behind a COM object that this stand-in made; other objects as they are.</summary>
        internal static object Unwrap(object value)
        {
            if (value == null || !Marshal.IsComObject(value)) return value;
            IntPtr unknown = Marshal.GetIUnknownForObject(value);
            try
            {
                return Marshal.GetObjectForIUnknown(unknown);
            }
            finally
            {
                Marshal.Release(unknown);
            }
        }

        private static IntPtr Wrap(object standIn)
        {
            foreach (Type comInterface in standIn.GetType().GetInterfaces().Where(i => i.IsImport))
            {
                KeyValuePair<int, IntPtr>[] slots = SlotsOf(comInterface);
                if (slots.Length == 0) continue;
                IntPtr pointer = Marshal.GetComInterfaceForObject(standIn, comInterface);
                try
                {
                    unsafe
                    {
                        IntPtr* vtable = *(IntPtr**)pointer;
                        foreach (KeyValuePair<int, IntPtr> slot in slots) vtable[slot.Key] = slot.Value;
                    }
                }
                finally
                {
                    Marshal.Release(pointer);
                }
            }
            return Marshal.GetIUnknownForObject(standIn);
        }

        private static KeyValuePair<int, IntPtr>[] SlotsOf(Type comInterface)
        {
            lock (DateSlots)
            {
                if (DateSlots.TryGetValue(comInterface, out KeyValuePair<int, IntPtr>[] known)) return known;
                // As Mono lays out the vtable: IUnknown (3) or IDispatch (7) first, then the methods in declaration order.
                var type = comInterface.GetCustomAttribute<InterfaceTypeAttribute>();
                int first = type != null && type.Value == ComInterfaceType.InterfaceIsIUnknown ? 3 : 7;
                MethodInfo[] methods = comInterface.GetMethods().OrderBy(m => m.MetadataToken).ToArray();
                var slots = new List<KeyValuePair<int, IntPtr>>();
                foreach (PropertyInfo property in comInterface.GetProperties().Where(p => p.PropertyType == typeof(DateTime) && p.GetIndexParameters().Length == 0))
                {
                    PropertyInfo served = property;
                    if (property.GetMethod != null)
                    {
                        DateGetter getter = (self, value) => Serve(() => Marshal.WriteInt64(value, BitConverter.DoubleToInt64Bits(ToOleDate((DateTime)served.GetValue(Marshal.GetObjectForIUnknown(self))))));
                        slots.Add(new KeyValuePair<int, IntPtr>(first + Array.IndexOf(methods, property.GetMethod), Keep(getter)));
                    }
                    if (property.SetMethod != null)
                    {
                        DateSetter setter = (self, value) => Serve(() => served.SetValue(Marshal.GetObjectForIUnknown(self), DateTime.FromOADate(value)));
                        slots.Add(new KeyValuePair<int, IntPtr>(first + Array.IndexOf(methods, property.SetMethod), Keep(setter)));
                    }
                }
                known = slots.ToArray();
                DateSlots.Add(comInterface, known);
                return known;
            }
        }

        private static IntPtr Keep(Delegate function)
        {
            KeptAlive.Add(function);
            return Marshal.GetFunctionPointerForDelegate(function);
        }

        private static int Serve(Action call)
        {
            try
            {
                call();
                return S_OK;
            }
            catch (Exception)
            {
                return E_FAIL;
            }
        }

        // An unset date (0001-01-01) crosses as the OLE date zero, as a COM date left empty does.
        private static double ToOleDate(DateTime value)
        {
            return value < new DateTime(100, 1, 1) ? 0 : value.ToOADate();
        }
    }
}

namespace System.Runtime.CompilerServices
{
    [AttributeUsage(AttributeTargets.Method, Inherited = false)]
    internal sealed class ModuleInitializerAttribute : Attribute
    {
    }
}
