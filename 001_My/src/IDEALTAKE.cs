/*
 * Opens a window that, during construction, reads every chrono value from the enregistrements
 * table over MySQL and lists them in a label. Because the constructor runs the query before Main
 * shows the form, a slow query delays the window, and a MySqlException appears as text in the
 * label.
 */
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using MySql.Data.MySqlClient;

public class IDEALTAKE: Form {
    public IDEALTAKE()                          {
          this.Text = "IDEALTAKE";
          Size = new Size(400,300);
          CenterToScreen();
       
       var txt = new TextBox();
       txt.Text= "Recherche commentaire...";
       txt.Location = new Point(5,5);
       txt.Size = new Size(300,30);
       this.Controls.Add(txt);
      
      var lb = new Label();
      lb.Text ="- - -";
      lb.Location = new Point(5,35);
      lb.Size = new Size(350,295);
      this.Controls.Add(lb);
              
      var sb = new StatusBar();
      sb.Parent = this;
      sb.Text = "Prêt";
      
      // The IDEALTAKE_CONNECTION environment variable wins; the built-in string is used only when
      // it is unset.
      String cs=Environment.GetEnvironmentVariable("IDEALTAKE_CONNECTION") ?? "Server=dbserver.example;Database=TEST03_SERVER;User ID=IDEALTAKE;Password=YOUR_PASSWORD;Pooling=false";
      MySqlConnection myConnection = new MySqlConnection(cs);
      
      // Cleared so the label holds only query output or error text.
      lb.Text = "";
      try {
             

             myConnection.Open();
              String req =  "SELECT chrono From  enregistrements;";
              MySqlCommand cmd = new MySqlCommand(req,myConnection);
              MySqlDataReader rdr = cmd.ExecuteReader();  
              // ligne counts values on the current row. At 15 a line break is added and the count
              // resets, so 31 values give rows of 15, 15 and 1, each value followed by a comma.
              int ligne = 0;      
              while (rdr.Read()){
                    lb.Text +=rdr.GetString("chrono")+",";
                    ligne++;
                    if(ligne==15){
                      lb.Text +="\r\n";
                      ligne=0;
                    }
              }              
              
              rdr.Close();
      } catch (MySqlException ex) {
              // Only MySqlException is caught; the finally block still closes the connection when
              // any other exception leaves the constructor.
              lb.Text +="Error: " + ex.ToString()+"\r\n";
      } finally {    
              myConnection.Close(); 
      }
   
  }
  
  public static void Main() {
    Application.Run(new IDEALTAKE());
  }
}
