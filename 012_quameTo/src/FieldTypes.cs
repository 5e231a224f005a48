/*
 * Names four field type codes, 0 to 3. The default value, 0, is FieldTypeCharacter.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.InteropServices;
    
    
    [Guid("C68586F7-E262-4191-8E53-21BF42421FB0")]
    public enum FieldTypes {
        FieldTypeCharacter = 0,
        FieldTypeInteger = 1,
        FieldtypeLong = 2,
        FieldTypeSingle = 3,
    }
}
