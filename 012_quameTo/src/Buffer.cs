/*
 * Uses CoClassAttribute to name BufferClass as the class behind the Buffer interface.
 */
namespace quameTo
{
    [global::System.Runtime.InteropServices.CoClassAttribute(typeof(BufferClass))]
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public interface Buffer : _Buffer
    {
    }
}
