using System.Runtime.InteropServices;

namespace comOrganization
{
    /// <summary>
    /// Coclass interface: the name comOrganization1Class stands for. It carries the IID of
    /// _comOrganization1 and adds no members of its own.
    /// </summary>
    [Guid("D7DA1427-34EB-4C55-9D47-ABB4F9A793A4")]
    [CoClass(typeof(comOrganization1Class))]
    [ComImport]
    public interface comOrganization1 : _comOrganization1, __comOrganization1_Event
    {
    }
}
