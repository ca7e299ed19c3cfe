/*
 * Supplies default profiles as a read-only dictionary keyed by string.
 */
using System.Collections.Generic;
using Newtonsoft.Json;
using TM59Wizard.Data;

namespace TM59Wizard
{
    public interface IDefaultProfileProvider
    {
        IReadOnlyDictionary<string, Profiles> GetDefaultProfiles();
    }
}
