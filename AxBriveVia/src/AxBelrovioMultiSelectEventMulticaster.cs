/*
 * Keeps a reference to an AxBelrovioMultiSelect and implements __BelrovioMultiSelect, with
 * ClassInterfaceType.None so COM generates no class interface.
 */
using System.Runtime.InteropServices;
using BriveVia;
namespace AxBriveVia
{
    [
    ClassInterface(ClassInterfaceType.None)
    ]
    public class AxBelrovioMultiSelectEventMulticaster : BriveVia.__BelrovioMultiSelect
    {
        /// <summary>
        /// Assigned only by the constructor.
        /// </summary>
        private AxBelrovioMultiSelect parent;

        public AxBelrovioMultiSelectEventMulticaster(AxBelrovioMultiSelect parent)
        {
            this.parent = parent;
        }
    }
}
