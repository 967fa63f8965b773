// Stands in for the GAMS .NET API: workspace, databases, symbols, options and jobs; no solver runs here.
using System;
using System.Collections;
using System.Collections.Generic;

namespace GAMS
{
    public enum DebugLevel
    {
        Off,
        KeepFiles,
        ShowLog,
        Verbose
    }

    public class GAMSException : Exception
    {
        public GAMSException(string message) : base(message)
        {
        }
    }

    /// <summary>Where jobs run (WorkingDirectory) and the factory of their databases, checkpoints, options and jobs.</summary>
    public class GAMSWorkspace
    {
        private int _DatabaseCount;

        /// <summary>
        /// All three arguments are ignored here; in the GAMS API they set the working directory,
        /// the GAMS system directory and the debug level of the workspace.
        /// </summary>
        public GAMSWorkspace(string workingDirectory = null, string systemDirectory = null, DebugLevel debug = DebugLevel.Off)
        {
        }

        public GAMSDatabase AddDatabase(string databaseName = null, string inModelName = null)
        {
            return new GAMSDatabase(databaseName ?? "_gams_net_gdb" + _DatabaseCount++);
        }

        public GAMSCheckpoint AddCheckpoint(string checkpointName = null)
        {
            return new GAMSCheckpoint();
        }

        /// <summary>
        /// The source, checkpoint and job name are dropped, so the job holds no model; in the GAMS
        /// API the job keeps the source and runs it when Run is called.
        /// </summary>
        public GAMSJob AddJobFromString(string gamsSource, GAMSCheckpoint checkpoint = null, string jobName = null)
        {
            return new GAMSJob();
        }

        public GAMSOptions AddOptions(GAMSOptions optFrom = null)
        {
            var options = new GAMSOptions();
            if (optFrom != null)
            {
                foreach (var define in optFrom.Defines) options.Defines[define.Key] = define.Value;
                options.AllModelTypes = optFrom.AllModelTypes;
                options.MIP = optFrom.MIP;
                options.NLP = optFrom.NLP;
                options.OptFile = optFrom.OptFile;
                options.License = optFrom.License;
            }
            return options;
        }
    }

    public class GAMSCheckpoint
    {
    }

    /// <summary>The options of a run: defines (--name=value) and the solver choices.</summary>
    public class GAMSOptions : IDisposable
    {
        public Dictionary<string, string> Defines { get; } = new Dictionary<string, string>();

        public string AllModelTypes { get; set; }

        public string MIP { get; set; }

        public string NLP { get; set; }

        public int OptFile { get; set; }

        public string License { get; set; }

        public void Dispose()
        {
        }
    }

    /// <summary>A model source to run; OutDB holds what the run wrote.</summary>
    public class GAMSJob
    {
        public GAMSDatabase OutDB { get; private set; }

        /// <summary>No GAMS system is installed here, so every run fails with a GAMSException.</summary>
        public void Run(GAMSOptions gamsOptions, params GAMSDatabase[] databases)
        {
            throw new GAMSException("No GAMS system is installed: the solver cannot run.");
        }
    }

    /// <summary>Named sets, parameters and variables with their records.</summary>
    public class GAMSDatabase : IDisposable
    {
        private readonly Dictionary<string, GAMSSymbol> _Symbols = new Dictionary<string, GAMSSymbol>(StringComparer.OrdinalIgnoreCase);

        internal GAMSDatabase(string name)
        {
            Name = name;
        }

        public string Name { get; }

        public GAMSSet AddSet(string identifier, int dimension, string explanatoryText = "")
        {
            var set = new GAMSSet(identifier, dimension, explanatoryText);
            _Symbols.Add(identifier, set);
            return set;
        }

        public GAMSParameter AddParameter(string identifier, int dimension, string explanatoryText = "")
        {
            var parameter = new GAMSParameter(identifier, dimension, explanatoryText);
            _Symbols.Add(identifier, parameter);
            return parameter;
        }

        public GAMSParameter GetParameter(string identifier)
        {
            return Find<GAMSParameter>(identifier);
        }

        public GAMSVariable GetVariable(string identifier)
        {
            // No method of this stub adds a GAMSVariable to a database, so this lookup always
            // throws here; a GAMS API database gets variables from AddVariable or from a job's
            // output.
            return Find<GAMSVariable>(identifier);
        }

        private T Find<T>(string identifier) where T : GAMSSymbol
        {
            GAMSSymbol symbol;
            if (_Symbols.TryGetValue(identifier, out symbol) && symbol is T found) return found;
            throw new GAMSException("Could not find symbol " + identifier);
        }

        public void Dispose()
        {
            _Symbols.Clear();
        }
    }

    /// <summary>A symbol of a database and its records (enumerated in the order they were added).</summary>
    public abstract class GAMSSymbol : IEnumerable
    {
        protected readonly List<GAMSSymbolRecord> Records = new List<GAMSSymbolRecord>();

        protected GAMSSymbol(string name, int dimension, string text)
        {
            Name = name;
            Dim = dimension;
        }

        public string Name { get; }

        public int Dim { get; }

        public GAMSSymbolEnumerator GetEnumerator()
        {
            return new GAMSSymbolEnumerator(Records);
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }

        protected T Add<T>(T record) where T : GAMSSymbolRecord
        {
            if (record.Keys.Length != Dim)
                throw new GAMSException("Record of " + Name + " needs " + Dim + " keys, got " + record.Keys.Length);
            Records.Add(record);
            return record;
        }
    }

    public class GAMSSymbolEnumerator : IEnumerator
    {
        private readonly List<GAMSSymbolRecord> _Records;
        private int _Index = -1;

        internal GAMSSymbolEnumerator(List<GAMSSymbolRecord> records)
        {
            _Records = records;
        }

        public object Current
        {
            get { return _Records[_Index]; }
        }

        public bool MoveNext()
        {
            return ++_Index < _Records.Count;
        }

        public void Reset()
        {
            _Index = -1;
        }
    }

    public class GAMSSet : GAMSSymbol
    {
        internal GAMSSet(string name, int dimension, string text) : base(name, dimension, text)
        {
        }

        public GAMSSetRecord AddRecord(params string[] keys)
        {
            return Add(new GAMSSetRecord(keys));
        }
    }

    public class GAMSParameter : GAMSSymbol
    {
        internal GAMSParameter(string name, int dimension, string text) : base(name, dimension, text)
        {
        }

        public GAMSParameterRecord AddRecord(params string[] keys)
        {
            return Add(new GAMSParameterRecord(keys));
        }
    }

    public class GAMSVariable : GAMSSymbol
    {
        internal GAMSVariable(string name, int dimension, string text) : base(name, dimension, text)
        {
        }
    }

    public abstract class GAMSSymbolRecord
    {
        protected GAMSSymbolRecord(string[] keys)
        {
            Keys = keys ?? new string[0];
        }

        public string[] Keys { get; }
    }

    public class GAMSSetRecord : GAMSSymbolRecord
    {
        internal GAMSSetRecord(string[] keys) : base(keys)
        {
        }
    }

    public class GAMSParameterRecord : GAMSSymbolRecord
    {
        internal GAMSParameterRecord(string[] keys) : base(keys)
        {
        }

        public double Value { get; set; }
    }

    public class GAMSVariableRecord : GAMSSymbolRecord
    {
        internal GAMSVariableRecord(string[] keys) : base(keys)
        {
        }

        public double Level { get; set; }
    }
}
