/*
 * Exposes CNC machine data and commands over HTTP by mapping the route segment cmd onto calls into
 * the Lorvelio data and command libraries. Web API creates a new controller per request, so the
 * five library objects below are built fresh each time and keep no state between calls. GET
 * returns values as plain strings, or a hand-built JSON object for status. POST changes the active
 * program or a common variable, or raises a user alarm, and turns library exceptions into HTTP 500
 * responses.
 */
using System;
using System.Net.Http;
using System.Web;
using System.Web.Http;
using Lorvelio.CMCMDAPI.CommandAPI;
using Lorvelio.CMDATAPI.DataAPI;

namespace fenlaDor
{
    //public api controller to recieve and respond to web requests
    public class CncController : ApiController
    {
        /// <summary>
        /// The DataAPI objects read machine state, while the CommandAPI objects (myCMCProgram,
        /// myCMCMachine) change it. CProgram and CMachine exist in both namespaces, so the types
        /// are fully qualified.
        /// </summary>
        Lorvelio.CMDATAPI.DataAPI.CMachine myCMachine = new Lorvelio.CMDATAPI.DataAPI.CMachine();
        Lorvelio.CMDATAPI.DataAPI.CVariables myCVariables = new Lorvelio.CMDATAPI.DataAPI.CVariables();
        Lorvelio.CMDATAPI.DataAPI.CProgram myCProgram = new Lorvelio.CMDATAPI.DataAPI.CProgram();
        Lorvelio.CMCMDAPI.CommandAPI.CProgram myCMCProgram = new Lorvelio.CMCMDAPI.CommandAPI.CProgram();
        Lorvelio.CMCMDAPI.CommandAPI.CMachine myCMCMachine = new Lorvelio.CMCMDAPI.CommandAPI.CMachine();

        /// <summary>
        /// Answers a GET with no cmd segment, since the route marks cmd as optional.
        /// </summary>
        public string Get()
        {
            return "MineLin Robotics Dispatcher";

        }

        // GET: Returns Status, Cycle, Program and Common Variable Info
        // http://localhost:9000/api/cnc/status
        // http://localhost:9000/api/cnc/cycle
        // http://localhost:9000/api/cnc/program
        // http://localhost:9000/api/cnc/common?variable=56

        public string Get(string cmd, int variable = 1)
        {
            
            // Only "status" breaks out to the JSON builder below; every other case returns
            // directly.
            switch (cmd)
            {
                case "status":
                    break;
                case "cycle":
                    return myCProgram.CycleComplete().ToString();
                case "program":
                    return myCProgram.GetActiveProgramFileName().ToString();
                case "common":
                    // variable falls back to 1 when the query string omits it.
                    return myCVariables.GetCommonVariableValue(variable).ToString();
                default:
                    Console.WriteLine(" Response: unknown command");
                    return "Unknown Command";
            }

            //build json response
            string r = "{\"status\":\"";
            string statusMsg = "Unknown\"";
            string m = ",\"message\":\"";
            string messageMsg = "None\"";
            // By default the status is the execution mode name and the message is the active
            // program name, giving {"status":"<mode>","message":"<program>"}.
            Lorvelio.CMDATAPI.Enumerations.ExecutionModeEnum xm = myCMachine.GetExecutionMode();

            string activeprog = myCProgram.GetActiveProgramName();

            statusMsg = xm.ToString() + "\"";

            //NCStatusEnum variable initialized to 0
            Lorvelio.CMDATAPI.Enumerations.NCStatusEnum nc = 0;
            messageMsg = activeprog+ "\"";
            // When the NC status query reports ON, the alarm replaces both fields, giving
            // {"status":"Alarm","message":"<code> <text>"}.
            if (myCMachine.GetNCStatus(nc) == Lorvelio.CMDATAPI.Enumerations.OnOffStateEnum.ON)
            {
                statusMsg = "Alarm\"";
                messageMsg = myCMachine.GetCurrentAlarm().AlarmCode + " " + myCMachine.GetCurrentAlarm().AlarmMessage+"\"";
            }
            // statusMsg and messageMsg already carry their closing quote, so only the opening
            // fragments are added here.
            return r + statusMsg + m + messageMsg + "}";

        }

        //POST to set things on the CNC
        //http://localhost:9000/api/cnc/program?variable=PROGNAME
        //http://localhost:9000/api/cnc/common?variable=56&value=123.45
        //http://localhost:9000/api/cnc/alarm?variable=

        public void Post(string cmd,string variable,double value=1)
        {
            switch (cmd)
            {
                case "program":
                    // A request with variable=PART1 selects "PART1.MIN". The current main program
                    // is cancelled before the new one is selected.
                    string prog = variable + ".MIN";
                    try
                    {
                        myCMCProgram.CancelMainProgram();
                        myCMCProgram.SelectMainProgram(prog, "", "", Lorvelio.CMCMDAPI.Enumerations.FileReadModeEnum.STANDARD);
                    }
                    catch { Console.WriteLine("Unable to set program: " + prog); throw new HttpResponseException(new HttpResponseMessage(System.Net.HttpStatusCode.InternalServerError)); }

                    return;
                case "common":
                    try
                    {
                        // Int32.Parse throws on a non-numeric variable, and that error is reported
                        // as a 500, the same as a library failure.
                        myCVariables.SetCommonVariableValue(Int32.Parse(variable), value);

                    }
                    catch { Console.WriteLine("Unable to Set Common Variable: " + variable + " to " + value.ToString()); throw new HttpResponseException(new HttpResponseMessage(System.Net.HttpStatusCode.InternalServerError)); }

                    return;
                case "alarm":
                    // This case ignores variable and value and always raises the same level-3 user
                    // alarm.
                    myCMCMachine.SetUserAlarm(Lorvelio.CMCMDAPI.Enumerations.UserAlarmEnum.LEVEL3, "RALTAVIK Alarm");
                    break;
                // Unknown commands return without error, so Web API answers with 204 No Content.
                default: return;

            }
         
        }
    }
}
