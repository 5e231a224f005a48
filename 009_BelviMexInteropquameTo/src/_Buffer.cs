/*
 * Declares the name and id lookup members that BufferClass implements. Name and ExtID take an Id,
 * Id and IDExists take a Name with an optional ExtID, and AddItem takes all three.
 */
using System;
using System.Runtime.InteropServices;
namespace BelviMex.Interop.quameTo
{
    [TypeLibType((short)4112), Guid("67748314-C031-4FE0-BD83-65EA4C15C4F6")]
    public interface _Buffer
    {
        void Clear();
        [return: MarshalAs(UnmanagedType.BStr)]
        string Name([In] int Id);
        [return: MarshalAs(UnmanagedType.I4)]
        int ExtID([In] int Id);
        [return: MarshalAs(UnmanagedType.I4)]
        int Id([In, MarshalAs(UnmanagedType.BStr)] string Name, [In, Optional] int ExtID);
        /// <summary>
        /// Id is passed in and out by reference, so the server can write into the caller's
        /// variable.
        /// </summary>
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool IDExists([In, MarshalAs(UnmanagedType.BStr)] string Name, [In, Optional] int ExtID, [In, Out, Optional] ref int Id);
        void AddItem([In, MarshalAs(UnmanagedType.BStr)] string Name, [In] int Id, [In, Optional] int ExtID);
    }
}
