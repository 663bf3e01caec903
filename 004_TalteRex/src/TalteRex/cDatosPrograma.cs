/*
 * Mutable holder for program and license settings: the first form, connection strings, license
 * type and dates, version, API key and the demo and developer flags. Every property reads and
 * writes its backing field with no checks. ActivarLicencia starts as true, and the other fields
 * start with their type defaults (null, 0, false, DateTime.MinValue).
 */
using System;
using System.Windows.Forms;

namespace TalteRex
{
	public class cDatosPrograma
	{
		public cDatosPrograma()
		{
		}
		#region Miembros
		/// <summary>
		/// This is a live reference to a form; nothing in this class copies or disposes it.
		/// </summary>
		private Form      _FormFirst;
		/// <summary>
		/// Holds an array reference, so callers that change the elements also change what this
		/// object holds.
		/// </summary>
		private String[]  _sConexObnolia;
		private Int32     _Tipo_Licencia;
		private String    _ID_Programa;
		private String    _Nombre_Programa;
		private String    _sNombre;
		private String    _IniApp;
		private String    _Version;
		private String    _sApiKey;
		private DateTime  _Fecha_LicVenc;
		private Int32     _Dia;
		private Boolean   _demo;
		private DateTime  _FechaV;
		private DateTime  _FCompilacion;
		private Boolean   _Developer;
		/// <summary>
		/// This is the only field with an explicit start value; the other fields stay at their
		/// defaults until they are set.
		/// </summary>
		private Boolean   _ActivarLicencia = true;
		
		#region Propiedades
		public Form FormFirst
		{

			get
			{
				return _FormFirst;
			}
			set
			{
				_FormFirst = value;
			}
		}
		public String[] sConexObnolia
		{

			get
			{
				return _sConexObnolia;
			}
			set
			{
				_sConexObnolia = value;
			}
		}
		public Int32 Tipo_Licencia
		{

			get
			{
				return _Tipo_Licencia;
			}
			set
			{
				_Tipo_Licencia = value;
			}
		}
		public String ID_Programa
		{

			get
			{
				return _ID_Programa;
			}
			set
			{
				_ID_Programa = value;
			}
		}
		public String Nombre_Programa
		{

			get
			{
				return _Nombre_Programa;
			}
			set
			{
				_Nombre_Programa = value;
			}
		}
		public String sNombre
		{

			get
			{
				return _sNombre;
			}
			set
			{
				_sNombre = value;
			}
		}
		public String IniApp
		{

			get
			{
				return _IniApp;
			}
			set
			{
				_IniApp = value;
			}
		}
		public String Version
		{

			get
			{
				return _Version;
			}
			set
			{
				_Version = value;
			}
		}
		public String sApiKey
		{

			get
			{
				return _sApiKey;
			}
			set
			{
				_sApiKey = value;
			}
		}
		public DateTime Fecha_LicVenc
		{

			get
			{
				return _Fecha_LicVenc;
			}
			set
			{
				_Fecha_LicVenc = value;
			}
		}
		public Int32 Dia
		{

			get
			{
				return _Dia;
			}
			set
			{
				_Dia = value;
			}
		}
		public Boolean demo
		{

			get
			{
				return _demo;
			}
			set
			{
				_demo = value;
			}
		}
		public DateTime FechaV
		{

			get
			{
				return _FechaV;
			}
			set
			{
				_FechaV = value;
			}
		}
		public DateTime FCompilacion
		{

			get
			{
				return _FCompilacion;
			}
			set
			{
				_FCompilacion = value;
			}
		}
		public Boolean Developer
		{

			get
			{
				return _Developer;
			}
			set
			{
				_Developer = value;
			}
		}
		public Boolean ActivarLicencia
		{

			get
			{
				return _ActivarLicencia;
			}
			set
			{
				_ActivarLicencia = value;
			}
		}
		#endregion
		#endregion
	}
}
