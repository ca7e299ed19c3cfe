/*
 * Loads a JSON document from a manifest resource in this assembly and turns it into built-in
 * profiles keyed by their localized display names. GetDefaultProfiles opens the resource and hands
 * its whole text to ParseJsonToProfiles. The parser expects a top-level object whose keys name
 * ProfileType values. Each of those holds an object whose keys are string resource names, and each
 * of those maps to an array of exactly 24 numbers. Any shape mismatch throws, so one bad entry
 * fails the whole load.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Newtonsoft.Json.Linq;
using TM59Wizard.Data;
using TM59Wizard.Other;
using TM59Wizard.Properties;

namespace TM59Wizard
{
    public class EmbeddedJsonProfileProvider : IDefaultProfileProvider
    {
        private readonly string _resourceName;

        public EmbeddedJsonProfileProvider(string resourceName)
        {
            this._resourceName = resourceName;
        }

        public IReadOnlyDictionary<string, Profiles> GetDefaultProfiles()
        {
            var assembly = typeof(EmbeddedJsonProfileProvider).Assembly;

            var stream = assembly.GetManifestResourceStream(_resourceName);
            // GetManifestResourceStream returns null rather than throwing for an unknown name, so
            // this check turns a wrong resource name into a clear error.
            if (stream == null)
                throw new InvalidOperationException($"Resource '{_resourceName}' not found.");

            using (stream)
            using (var reader = new System.IO.StreamReader(stream))
            {
                var json = reader.ReadToEnd();
                return ParseJsonToProfiles(json);
            }
        }

        private IReadOnlyDictionary<string, Profiles> ParseJsonToProfiles(string json)
        {
            // Keys compare case-insensitively, so two display names that differ only in case share
            // one entry.
            var dict = new Dictionary<string, Profiles>(StringComparer.OrdinalIgnoreCase);

            var root = JObject.Parse(json);

            foreach (var typeToken in root.Properties())
            {
                var typeStr = typeToken.Name;
                // Matching ignores case, so "Occupancy" and "occupancy" both parse; a name that is
                // not a ProfileType stops the whole load.
                if (!Enum.TryParse<ProfileType>(typeStr, true, out var profileType))
                    throw new Exception($"Unknown profile type '{typeStr}' in JSON.");

                if (!(typeToken.Value is JObject typeObj))
                    throw new Exception($"Expected object for profile section '{typeStr}'.");

                foreach (var profileToken in typeObj.Properties())
                {
                    var enumValue = profileToken.Name;

                    if (!(profileToken.Value is JArray arr))
                        throw new Exception($"Profile '{enumValue}' is not an array.");

                    if (arr.Count != 24)
                        throw new Exception($"Profile '{enumValue}' does not have exactly 24 values (found {arr.Count}).");

                    // Each token is read as a double and narrowed to float, so integers such as 1
                    // become 1.0f.
                    float[] values = arr
                        .Select(token => (float)token.Value<double>())
                        .ToArray();

                    // The JSON key is a resource name, not text to show; its localized string
                    // becomes both the dictionary key and the profile name.
                    var displayName = Resources.ResourceManager.GetString(enumValue);

                    // Indexer assignment, not Add, so a later entry with the same display name,
                    // even from another section, replaces the earlier one without error.
                    dict[displayName] = new Profiles(
                        displayName,
                        profileType,
                        values,
                        isCustom: false
                    );
                }
            }

            return dict;
        }
    }
}
