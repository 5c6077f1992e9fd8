/*
 * Looks up a type by full name in the assembly that defines StrictAttribute and prints it with its
 * effect attributes, returning exit code 1 for bad input. Main checks the arguments and hands the
 * found type to Describe. Describe writes a class line and one line per declared member, using
 * Signature to format each member. Effects and Names turn the attributes on a target into a
 * bracketed list of short names and drop attributes from any other namespace.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;

namespace ContractsExample
{
    /// <summary>Prints the effect attributes of a contract class.</summary>
    public static class Program
    {
        /// <summary>
        /// Names keeps only attributes whose type is in exactly this namespace.
        /// </summary>
        const string EffectsNamespace = "System.Diagnostics.Effects";

        public static int Main(string[] args)
        {
            if (args.Length != 1)
            {
                Console.Error.WriteLine("usage: ContractsExample <contract class full name>");
                return 1;
            }
            // Only this one assembly is searched, so the full name of a type from any other
            // assembly yields null and exit code 1.
            Assembly contracts = typeof(System.Diagnostics.Effects.StrictAttribute).Assembly;
            Type type = contracts.GetType(args[0]);
            if (type == null)
            {
                Console.Error.WriteLine("Unknown type: " + args[0]);
                return 1;
            }
            Describe(type, Console.Out);
            return 0;
        }

        /// <summary>Writes the class line, then one line per declared member.</summary>
        public static void Describe(Type type, TextWriter output)
        {
            output.WriteLine(Effects(type) + "class " + type.FullName);
            const BindingFlags flags = BindingFlags.DeclaredOnly | BindingFlags.Public | BindingFlags.NonPublic
                | BindingFlags.Instance | BindingFlags.Static;
            foreach (MemberInfo member in type.GetMembers(flags))
            {
                MethodBase method = member as MethodBase;
                if (method != null && method.IsSpecialName && !method.IsConstructor)
                    continue; // property and event accessors are shown with their member
                output.WriteLine("  " + Effects(member) + Signature(member));
            }
        }

        static string Signature(MemberInfo member)
        {
            MethodBase method = member as MethodBase;
            if (method == null)
            {
                PropertyInfo property = member as PropertyInfo;
                // Properties print as their type and name, while fields, events and nested types
                // fall back to the member kind, such as "Field count".
                return property != null ? property.PropertyType.Name + " " + property.Name : member.MemberType + " " + member.Name;
            }
            string parameters = string.Join(", ", method.GetParameters()
                .Select(p => Effects(p) + p.ParameterType.Name + " " + p.Name));
            MethodInfo info = method as MethodInfo;
            // Constructors print as the declaring type's name followed by the parameter list.
            if (info == null)
                return method.DeclaringType.Name + "(" + parameters + ")";
            // Return-value attributes are read from the return parameter because Describe prints
            // only the method's own attributes in front of the line.
            string returns = Names(info.ReturnParameter.GetCustomAttributes(false));
            return info.ReturnType.Name + " " + info.Name + "(" + parameters + ")"
                + (returns.Length == 0 ? "" : " [return: " + returns + "]");
        }

        static string Effects(ICustomAttributeProvider target)
        {
            // Passing false leaves out inherited attributes. An empty result gives an empty
            // prefix, so unmarked targets get no brackets.
            string names = Names(target.GetCustomAttributes(false));
            return names.Length == 0 ? "" : "[" + names + "] ";
        }

        static string Names(object[] attributes)
        {
            // For example, StrictAttribute and WritableAttribute become "Strict, Writable", and a
            // name without the suffix is kept whole.
            return string.Join(", ", attributes
                .Select(a => a.GetType())
                .Where(t => t.Namespace == EffectsNamespace)
                .Select(t => t.Name.EndsWith("Attribute") ? t.Name.Substring(0, t.Name.Length - "Attribute".Length) : t.Name));
        }
    }
}
