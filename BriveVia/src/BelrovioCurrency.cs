using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Coclass interface: carries the IID of _BelrovioCurrency and names BelrovioCurrencyClass as the
    /// class to create.
    /// </summary>
    [ComImport]
    [Guid("20FB79B0-3BCC-4717-B092-9FA65EBBAB53")]
    [CoClass(typeof(BelrovioCurrencyClass))]
    public interface BelrovioCurrency : _BelrovioCurrency, __BelrovioCurrency_Event
    {
    }
}
