// Stand-in for the Oracle client Oracle.ManagedDataAccess.Client (its net48 build is not served): only the members
// 031 OracleComponent and 005 FanucBackup call, handed on to the Firebird server that runs here through
// FirebirdSql.Data.FirebirdClient. The connection string (Data Source, Initial Catalog, User ID, Password) and the SQL
// go to Firebird as they stand; only Oracle ":name" bind variables become Firebird "@name" parameters. Parameters are
// always bound by name (005 sets BindByName). Firebird errors come out as OracleException with Firebird's error code.
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Text.RegularExpressions;
using FirebirdSql.Data.FirebirdClient;

namespace Oracle.ManagedDataAccess.Client
{
    public sealed class OracleConnection
    {
        internal readonly FbConnection Connection;

        public OracleConnection(string connectionString)
        {
            Connection = new FbConnection(connectionString);
        }

        public ConnectionState State
        {
            get { return Connection.State; }
        }

        public void Open()
        {
            OracleException.Wrap(() => { Connection.Open(); return 0; });
        }

        public void Close()
        {
            OracleException.Wrap(() => { Connection.Close(); return 0; });
        }
    }

    public sealed class OracleParameter
    {
        public OracleParameter(string parameterName, object value)
        {
            ParameterName = parameterName;
            Value = value;
        }

        public string ParameterName { get; }

        public object Value { get; }
    }

    public sealed class OracleCommand
    {
        private readonly string m_CommandText;
        private readonly OracleConnection m_Connection;

        public OracleCommand(string commandText, OracleConnection connection)
        {
            m_CommandText = commandText;
            m_Connection = connection;
        }

        public bool BindByName { get; set; }

        public List<OracleParameter> Parameters { get; } = new List<OracleParameter>();

        public int ExecuteNonQuery()
        {
            return OracleException.Wrap(() => CreateCommand().ExecuteNonQuery());
        }

        public OracleDataReader ExecuteReader()
        {
            return new OracleDataReader(OracleException.Wrap(() => CreateCommand().ExecuteReader()));
        }

        private FbCommand CreateCommand()
        {
            var command = new FbCommand();
            foreach (OracleParameter parameter in Parameters)
            {
                command.Parameters.AddWithValue("@" + parameter.ParameterName, parameter.Value);
            }
            // ":name" outside quoted literals, for a parameter that was added, becomes "@name".
            command.CommandText = Regex.Replace(m_CommandText, "'[^']*'|:(\\w+)", match =>
                match.Groups[1].Success && command.Parameters.IndexOf("@" + match.Groups[1].Value) >= 0 ? "@" + match.Groups[1].Value : match.Value);
            command.Connection = m_Connection.Connection;
            return command;
        }
    }

    public sealed class OracleDataReader
    {
        private readonly FbDataReader m_Reader;

        internal OracleDataReader(FbDataReader reader)
        {
            m_Reader = reader;
        }

        public bool Read()
        {
            return OracleException.Wrap(() => m_Reader.Read());
        }

        public object GetValue(int i)
        {
            return m_Reader.GetValue(i);
        }

        public string GetString(int i)
        {
            return m_Reader.GetString(i);
        }

        public void Close()
        {
            m_Reader.Close();
        }
    }

    public sealed class OracleException : DbException
    {
        private OracleException(FbException inner)
            : base(inner.Message, inner)
        {
            HResult = inner.ErrorCode;
        }

        internal static T Wrap<T>(Func<T> call)
        {
            try
            {
                return call();
            }
            catch (FbException ex)
            {
                throw new OracleException(ex);
            }
        }
    }
}
