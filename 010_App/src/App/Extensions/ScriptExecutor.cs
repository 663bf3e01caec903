/*
 * Runs a script by writing the assembly-qualified name into a template command. It passes that
 * command, the connection and the server names to the inherited ExecuteObject, which returns a
 * ServiceResponse.
 */
using System;
using System.Data.SqlClient;

namespace App.Extensions
{
    sealed class ScriptExecutor : BraneNix.DAL.TBase_ExecScript_DAL
    {

        #region Métodos Execute Script
        public ServiceResponse ExecuteScript(String pConexao, String pAssemblyQualifiedName, String pComServerName, String pNewServerName)
        {
            String cmdText = EmbeddedStringReader.ReadString(30534);
            cmdText = cmdText.Replace(EmbeddedStringReader.ReadString(22067), pAssemblyQualifiedName);

            // Both trailing Boolean arguments come from the embedded integer table.
            return base.ExecuteObject<ServiceResponse>(pConexao, pAssemblyQualifiedName, pComServerName, pNewServerName, cmdText, EmbeddedDataReader.ReadInt32(8350) != 0, EmbeddedDataReader.ReadInt32(8354) != 0);
        }


        ~ScriptExecutor()
        {
        }

        #endregion Métodos Execute Script
    }
}
