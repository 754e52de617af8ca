/*
 * Builds a prompt string by filling a text template's two placeholders with a SQL dialect name and
 * a filter description. The template comes from a resource embedded in the executing assembly, or
 * from a UTF-8 file path. Enum dialects are mapped to display names first, while the string
 * overload passes its dialect text through. Every call reloads the embedded resource; nothing is
 * cached.
 */
using System;
using System.IO;
using System.Reflection;
using System.Text;
using System.Text.RegularExpressions;

namespace NORNERIO.MultiBaseCS.PromptBuilder
{
    public enum SqlDialect
    {
        SqlServer,
        PostgreSql,
        Oracle
    }

    public sealed class FilterPromptBuilder
    {
        private const string EmbeddedTemplateName = "prompt-vorlage-offline-ddl.txt";

        /// <summary>
        /// The private constructor prevents instances, so callers use only the static members.
        /// </summary>
        private FilterPromptBuilder() { }

        public static string DialectToString(SqlDialect dialect)
        {
            switch (dialect)
            {
                case SqlDialect.SqlServer: return "Microsoft SQL Server";
                case SqlDialect.PostgreSql: return "PostgreSQL";
                case SqlDialect.Oracle: return "Oracle";
                // An integer cast to SqlDialect that matches no member ends here.
                default: throw new ArgumentOutOfRangeException("dialect");
            }
        }

        public static string Build(SqlDialect dialect, string description)
        {
            return Fill(LoadEmbeddedTemplate(), DialectToString(dialect), description);
        }

        public static string Build(string dialect, string description)
        {
            // Any non-blank text is accepted as the dialect, e.g. "MySQL", without checking it
            // against the enum.
            return Fill(LoadEmbeddedTemplate(), dialect, description);
        }

        public static string BuildFromTemplate(string templatePath, SqlDialect dialect, string description)
        {
            if (templatePath == null) throw new ArgumentNullException("templatePath");
            if (!File.Exists(templatePath)) throw new FileNotFoundException("Vorlage nicht gefunden.", templatePath);

            string template = File.ReadAllText(templatePath, Encoding.UTF8);
            return Fill(template, DialectToString(dialect), description);
        }

        public static string SchemaStand
        {
            get
            {
                // Reads the template again and takes the first "_Stand: " followed by a yyyy-mm-dd
                // shape; only digit counts are checked, so "2024-13-99" also matches.
                var m = Regex.Match(LoadEmbeddedTemplate(), @"_Stand: (\d{4}-\d{2}-\d{2})");
                return m.Success ? m.Groups[1].Value : "unbekannt";
            }
        }

        private static string Fill(string template, string dialect, string description)
        {
            // The template is loaded before these checks run, so a missing resource or file is
            // reported ahead of a blank argument.
            if (string.IsNullOrWhiteSpace(dialect)) throw new ArgumentException("Der SQL-Dialekt darf nicht leer sein.", "dialect");
            if (string.IsNullOrWhiteSpace(description)) throw new ArgumentException("Die Filterbeschreibung darf nicht leer sein.", "description");

            // Every occurrence of each placeholder is replaced, and a template without them comes
            // back unchanged.
            return template
                .Replace("{{DIALEKT}}", dialect.Trim())
                .Replace("{{BESCHREIBUNG}}", description.Trim());
        }

        private static string LoadEmbeddedTemplate()
        {
            var asm = Assembly.GetExecutingAssembly();
            using (var stream = asm.GetManifestResourceStream(EmbeddedTemplateName))
            {
                // GetManifestResourceStream returns null when no resource has exactly this name.
                if (stream == null) throw new InvalidOperationException("Eingebettete Prompt-Vorlage nicht gefunden: " + EmbeddedTemplateName);
                using (var reader = new StreamReader(stream, Encoding.UTF8))
                {
                    return reader.ReadToEnd();
                }
            }
        }
    }
}
