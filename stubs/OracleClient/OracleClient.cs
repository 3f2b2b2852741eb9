// Stand-in for the Oracle client Oracle.ManagedDataAccess.Client (its net48 build is not served): only the members
// 031 OracleComponent and 005 FanucBackup call, handed on to the Firebird server that runs here through
// FirebirdSql.Data.FirebirdClient. The connection string (Data Source, Initial Catalog, User ID, Password) and the SQL
// go to Firebird as they stand; only Oracle ":name" bind variables become Firebird "@name" parameters. Parameters are
// always bound by name (005 sets BindByName). Firebird errors come out as OracleException with Firebird's error code.
// As in the client, the connection, command and reader are System.Data.Common's (031 polls through them); their
// members that neither part calls throw NotSupportedException.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Text.RegularExpressions;
using FirebirdSql.Data.FirebirdClient;

namespace Oracle.ManagedDataAccess.Client
{
    public sealed class OracleConnection : DbConnection
    {
        internal readonly FbConnection Connection;

        public OracleConnection(string connectionString)
        {
            Connection = new FbConnection(connectionString);
        }

        public override ConnectionState State
        {
            get { return Connection.State; }
        }

        public override void Open()
        {
            OracleException.Wrap(() => { Connection.Open(); return 0; });
        }

        public override void Close()
        {
            OracleException.Wrap(() => { Connection.Close(); return 0; });
        }

        protected override DbCommand CreateDbCommand()
        {
            return new OracleCommand(null, this);
        }

        public override string ConnectionString { get { throw new NotSupportedException(); } set { throw new NotSupportedException(); } }
        public override string Database { get { throw new NotSupportedException(); } }
        public override string DataSource { get { throw new NotSupportedException(); } }
        public override string ServerVersion { get { throw new NotSupportedException(); } }
        public override void ChangeDatabase(string databaseName) { throw new NotSupportedException(); }
        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel) { throw new NotSupportedException(); }
    }

    /// <summary>
    /// Unlike the Oracle client's OracleParameter, which is a DbParameter with settable Value,
    /// Direction and OracleDbType, this one holds a name and value fixed at construction, and
    /// CreateCommand always adds it as an input parameter typed from the value.
    /// </summary>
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

    public sealed class OracleCommand : DbCommand
    {
        private readonly OracleConnection m_Connection;

        public OracleCommand(string commandText, OracleConnection connection)
        {
            CommandText = commandText;
            m_Connection = connection;
        }

        /// <summary>
        /// The Oracle client binds by position while this is false; here the flag is never read,
        /// and a placeholder named after no added parameter goes to Firebird as ":name" unchanged.
        /// </summary>
        public bool BindByName { get; set; }

        /// <summary>
        /// This list hides DbCommand.Parameters, so code that reaches the parameters through a
        /// DbCommand reference gets a NotSupportedException, whereas the Oracle client returns one
        /// OracleParameterCollection either way.
        /// </summary>
        public new List<OracleParameter> Parameters { get; } = new List<OracleParameter>();

        public override string CommandText { get; set; }

        public override int ExecuteNonQuery()
        {
            return OracleException.Wrap(() => CreateCommand().ExecuteNonQuery());
        }

        public new OracleDataReader ExecuteReader()
        {
            return new OracleDataReader(OracleException.Wrap(() => CreateCommand().ExecuteReader()));
        }

        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior)
        {
            return ExecuteReader();
        }

        protected override DbConnection DbConnection { get { return m_Connection; } set { throw new NotSupportedException(); } }
        public override int CommandTimeout { get { throw new NotSupportedException(); } set { throw new NotSupportedException(); } }
        public override CommandType CommandType { get { throw new NotSupportedException(); } set { throw new NotSupportedException(); } }
        public override bool DesignTimeVisible { get { throw new NotSupportedException(); } set { throw new NotSupportedException(); } }
        public override UpdateRowSource UpdatedRowSource { get { throw new NotSupportedException(); } set { throw new NotSupportedException(); } }
        protected override DbParameterCollection DbParameterCollection { get { throw new NotSupportedException(); } }
        protected override DbTransaction DbTransaction { get { throw new NotSupportedException(); } set { throw new NotSupportedException(); } }
        public override void Cancel() { throw new NotSupportedException(); }
        protected override DbParameter CreateDbParameter() { throw new NotSupportedException(); }
        public override object ExecuteScalar() { throw new NotSupportedException(); }
        public override void Prepare() { throw new NotSupportedException(); }

        private FbCommand CreateCommand()
        {
            var command = new FbCommand();
            // Parameters go in first so the rewrite below can check each name against them. With a
            // parameter named id, "WHERE ID = :id AND S = ':id'" becomes "WHERE ID = @id AND S =
            // ':id'"; the Oracle client sends the text unchanged.
            foreach (OracleParameter parameter in Parameters)
            {
                command.Parameters.AddWithValue("@" + parameter.ParameterName, parameter.Value);
            }
            // ":name" outside quoted literals, for a parameter that was added, becomes "@name".
            command.CommandText = Regex.Replace(CommandText, "'[^']*'|:(\\w+)", match =>
                match.Groups[1].Success && command.Parameters.IndexOf("@" + match.Groups[1].Value) >= 0 ? "@" + match.Groups[1].Value : match.Value);
            command.Connection = m_Connection.Connection;
            return command;
        }
    }

    public sealed class OracleDataReader : DbDataReader
    {
        private readonly FbDataReader m_Reader;

        internal OracleDataReader(FbDataReader reader)
        {
            m_Reader = reader;
        }

        public override bool Read()
        {
            return OracleException.Wrap(() => m_Reader.Read());
        }

        public override object GetValue(int i)
        {
            return m_Reader.GetValue(i);
        }

        public override string GetString(int i)
        {
            return m_Reader.GetString(i);
        }

        public override void Close()
        {
            m_Reader.Close();
        }
        public override int Depth { get { throw new NotSupportedException(); } }
        public override int FieldCount { get { throw new NotSupportedException(); } }
        public override bool HasRows { get { throw new NotSupportedException(); } }
        public override bool IsClosed { get { throw new NotSupportedException(); } }
        public override int RecordsAffected { get { throw new NotSupportedException(); } }
        public override object this[int ordinal] { get { throw new NotSupportedException(); } }
        public override object this[string name] { get { throw new NotSupportedException(); } }
        public override bool GetBoolean(int ordinal) { throw new NotSupportedException(); }
        public override byte GetByte(int ordinal) { throw new NotSupportedException(); }
        public override long GetBytes(int ordinal, long dataOffset, byte[] buffer, int bufferOffset, int length) { throw new NotSupportedException(); }
        public override char GetChar(int ordinal) { throw new NotSupportedException(); }
        public override long GetChars(int ordinal, long dataOffset, char[] buffer, int bufferOffset, int length) { throw new NotSupportedException(); }
        public override string GetDataTypeName(int ordinal) { throw new NotSupportedException(); }
        public override DateTime GetDateTime(int ordinal) { throw new NotSupportedException(); }
        public override decimal GetDecimal(int ordinal) { throw new NotSupportedException(); }
        public override double GetDouble(int ordinal) { throw new NotSupportedException(); }
        public override IEnumerator GetEnumerator() { throw new NotSupportedException(); }
        public override Type GetFieldType(int ordinal) { throw new NotSupportedException(); }
        public override float GetFloat(int ordinal) { throw new NotSupportedException(); }
        public override Guid GetGuid(int ordinal) { throw new NotSupportedException(); }
        public override short GetInt16(int ordinal) { throw new NotSupportedException(); }
        public override int GetInt32(int ordinal) { throw new NotSupportedException(); }
        public override long GetInt64(int ordinal) { throw new NotSupportedException(); }
        public override string GetName(int ordinal) { throw new NotSupportedException(); }
        public override int GetOrdinal(string name) { throw new NotSupportedException(); }
        public override int GetValues(object[] values) { throw new NotSupportedException(); }
        public override bool IsDBNull(int ordinal) { throw new NotSupportedException(); }
        public override bool NextResult() { throw new NotSupportedException(); }
    }

    public sealed class OracleException : DbException
    {
        private OracleException(FbException inner)
            : base(inner.Message, inner)
        {
            // The Oracle client's OracleException gives the Oracle error number in Number; this
            // one has no Number, and Firebird's error code goes in HResult instead.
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
