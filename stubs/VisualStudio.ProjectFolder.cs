// Stand-in for Visual Studio, the host of SmartLibrary's themes editor (the host program is not rebuilt):
// a project is a folder on disk (its files are its items), given to the editor as an EnvDTE.Project. Only the members the editor
// calls work: Properties.Item("FullPath"), ProjectItems.Item(name), ProjectItems.AddFromFile(path) and each
// item's Properties.Item("BuildAction"); every other member throws NotSupportedException.
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.Remoting.Messaging;
using System.Runtime.Remoting.Proxies;

namespace Stubs.VisualStudio
{
    public class ProjectFolder
    {
        /// <summary>The project's items by file name, each with its properties (BuildAction).</summary>
        public readonly Dictionary<string, Dictionary<string, object>> Items = new Dictionary<string, Dictionary<string, object>>();

        public readonly string FullPath;

        public ProjectFolder(string folder)
        {
            FullPath = Path.GetFullPath(folder).TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar;
        }

        public EnvDTE.Project Project
        {
            get
            {
                return Host<EnvDTE.Project>((name, args) =>
                {
                    switch (name)
                    {
                        case "get_Name": return Path.GetFileName(FullPath.TrimEnd(Path.DirectorySeparatorChar));
                        case "get_FullName": return FullPath;
                        case "get_Properties": return Properties(new Dictionary<string, object> { { "FullPath", FullPath } });
                        case "get_ProjectItems": return ProjectItems();
                        default: throw new NotSupportedException(name);
                    }
                });
            }
        }

        /// <summary>The item as the design host hands it to a component's designer.</summary>
        public EnvDTE.ProjectItem Item(string name)
        {
            if (!Items.ContainsKey(name) && File.Exists(FullPath + name))
                Items[name] = new Dictionary<string, object> { { "BuildAction", 0 } };
            if (!Items.ContainsKey(name))
                throw new ArgumentException("The project has no item " + name);
            return Host<EnvDTE.ProjectItem>((member, args) =>
            {
                switch (member)
                {
                    case "get_Name": return name;
                    case "get_Properties": return Properties(Items[name]);
                    case "get_ContainingProject": return Project;
                    default: throw new NotSupportedException(member);
                }
            });
        }

        private EnvDTE.ProjectItems ProjectItems()
        {
            return Host<EnvDTE.ProjectItems>((name, args) =>
            {
                switch (name)
                {
                    // Any argument is turned into a name, so an index such as 1 looks up a file
                    // named "1". In Visual Studio, ProjectItems.Item accepts either a name or a
                    // 1-based index.
                    case "Item": return Item(args[0].ToString());
                    case "get_Count": return Items.Count;
                    case "get_ContainingProject": return Project;
                    case "AddFromFile":
                        string file = Path.GetFileName((string)args[0]);
                        if (!Items.ContainsKey(file))
                            Items[file] = new Dictionary<string, object> { { "BuildAction", 0 } };
                        return Item(file);
                    default: throw new NotSupportedException(name);
                }
            });
        }

        private static EnvDTE.Properties Properties(Dictionary<string, object> values)
        {
            return Host<EnvDTE.Properties>((name, args) =>
            {
                if (name == "get_Count") return values.Count;
                if (name != "Item") throw new NotSupportedException(name);
                string key = args[0].ToString();
                if (!values.ContainsKey(key)) throw new ArgumentException("No property " + key);
                return Host<EnvDTE.Property>((member, margs) =>
                {
                    switch (member)
                    {
                        case "get_Name": return key;
                        case "get_Value": return values[key];
                        case "set_Value":
                        case "let_Value": values[key] = margs[0]; return null;
                        default: throw new NotSupportedException(member);
                    }
                });
            });
        }

        private static T Host<T>(Func<string, object[], object> members)
        {
            return (T)new Proxy(typeof(T), members).GetTransparentProxy();
        }

        private class Proxy : RealProxy
        {
            private readonly Func<string, object[], object> members;

            public Proxy(Type type, Func<string, object[], object> members) : base(type)
            {
                this.members = members;
            }

            public override IMessage Invoke(IMessage message)
            {
                IMethodCallMessage call = (IMethodCallMessage)message;
                try
                {
                    return new ReturnMessage(members(call.MethodName, call.InArgs), null, 0, call.LogicalCallContext, call);
                }
                catch (Exception e)
                {
                    return new ReturnMessage(e, call);
                }
            }
        }
    }
}
